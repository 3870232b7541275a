-- 電話帳データ {DataPath}\{pref:00}.db の表（sqlcipher で暗号化、キーは dbCommon のもの）
CREATE TABLE tel (
    name       TEXT NOT NULL,            -- 苗字または法人名
    first_name TEXT NOT NULL DEFAULT '', -- 名前（法人は空）
    address    TEXT NOT NULL,
    tel        TEXT NOT NULL             -- 03-3200-1234 の形
);
