Public NotInheritable Class MySplash

    Private Sub MySplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' All assemblies have a title. This may come from the AssemblyTitle
        ' attribute or be derived from the assembly's filename.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' Used when AssemblyTitle is empty.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Format the version information using the text set into the Version control.
        '   The .Text property of the Version control is set at design time to a
        '   format string, into which the version information is inserted, where {0}
        '   is always the Major version and so on:
        '       0      Major
        '       1      Minor
        '       2      Build
        '       3      Revision
        Version.Text = System.String.Format(Version.Text, _
            My.Application.Info.Version.Major, _
            My.Application.Info.Version.Minor, _
            My.Application.Info.Version.Build, _
            My.Application.Info.Version.Revision _
            )
        '
        ' Copyright info is obtained from the AssemblyCopyright property.
        Me.Copyright.Text = My.Application.Info.Copyright

    End Sub

End Class
