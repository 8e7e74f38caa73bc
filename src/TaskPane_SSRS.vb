' Clicking the button loads the ReportViewer WebForms assembly by name, creates an object from it,
' and shows any exception in a message box.
Imports Microsoft.Win32
Imports System.Reflection


Public Class TaskPane_SSRS


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' This string is both the assembly name and the type name; CreateInstance returns Nothing,
        ' without throwing, if no such type exists.
        Dim asmName As String = "Microsoft.ReportViewer.WebForms"

        Try


            'Retrieve an Assembly and declare an instance
            Dim inst As Object = [Assembly].Load(asmName).CreateInstance(asmName)


        Catch ex As Exception

            MessageBox.Show("Error" & ex.Message)

        End Try


    End Sub

End Class
