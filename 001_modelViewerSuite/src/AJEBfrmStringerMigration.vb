Option Strict On

Public Class AJEBfrmStringerMigration

    Private Sub btnMigrateSettings_Click(sender As Object, e As EventArgs) Handles btnMigrateSettings.Click
        'ensure getting the code set and string set name for which to store the SDB data into
        Dim bPass As Boolean = True
        ' Only a fully empty name is rejected; a name of just spaces passes.
        If txtCodeSetName.Text = "" Then bPass = False
        If txtStringSetName.Text = "" Then bPass = False
        If bPass Then
            ' Clear the designer's default "OpenFileDialog1" so it is not offered as the file
            ' name.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Stringer SDB|*.sdb"
            ' Cancelling the picker exits before anything is created and leaves this form open.
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            'setup the point styles / survey codes in the CSD (including the description keys)
            BELVETECCogoPointUtilities.setupPointStylesFromSDB(OpenFileDialog1.FileName)


            'setup code set table
            BELVETECCogoPointUtilities.createCodeSetFromSDB(txtCodeSetName.Text, OpenFileDialog1.FileName)

            'setup string set table
            BELVETECCogoPointUtilities.createStringSetFromSDB(txtStringSetName.Text, OpenFileDialog1.FileName)

            'info message
            MsgBox("Stringer Survey settings have been created using the SDB file specified. The new Code Set Table and String Set Table are currently stored 'local' as part of this current project. To set these table as 'global', open up both the Code Set and String Set Table Editors and run 'Set As Global' once you have reviewed.")

            Me.Close()

        Else
            ' Both names are required before a file is picked.
            MsgBox("Please ensure the Code Set and String Set have been named.")
        End If
    End Sub
End Class
