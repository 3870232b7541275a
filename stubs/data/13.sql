-- Stand-in rows for the phone-data disc (prefecture 13, Tokyo): made-up names, addresses and numbers.
INSERT INTO tel VALUES ('山田', '太郎', '東京都新宿区西新宿1-1-1', '03-3200-1234');
INSERT INTO tel VALUES ('佐藤', '花子', '東京都新宿区高田馬場2-2-2', '03-3200-5678');
INSERT INTO tel VALUES ('有限会社サンプル商店', '', '東京都渋谷区神南3-3-3', '03-3201-1111');
INSERT INTO tel VALUES ('鈴木', '一郎', '東京都八王子市元本郷町4-4-4', '042-620-2222');
INSERT INTO tel VALUES ('株式会社テスト工業', '', '東京都立川市曙町5-5-5', '042-521-3333');
