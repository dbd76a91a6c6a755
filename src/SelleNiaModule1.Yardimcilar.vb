' Standalone helpers with no shared state: column-letter arithmetic, plus routines that read the
' add-in's Excel application or the local machine registry and report failure through a Boolean or
' a message box.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32

Partial Module SelleNiaModule1


    Public Function ConvertToLetter(iCol As Integer) As String

        Dim iAlpha As Integer
        Dim iRemainder As Integer
        Dim ss As String

        ' Fix truncates the floating quotient, so 28 gives iAlpha 1 and remainder 2, returning
        ' "AB", while 26 gives 0 and 26, returning "Z". A quotient above 26 is converted the same
        ' way, so 703 gives "AA" and "A", that is "AAA".
        iAlpha = Fix((iCol - 1) / 26)
        iRemainder = iCol - (iAlpha * 26)
        If iAlpha > 0 Then
            ss = ConvertToLetter(iAlpha)
        End If
        If iRemainder > 0 Then
            ss = ss & Chr(iRemainder + 64)
        End If
        Return ss

    End Function

    Public Sub INTRO()
        Dim wb As Workbook
        wb = Globals.ThisAddIn.Application.Workbooks.Item(1)
        wb.Activate()
    End Sub
    Function RegistryControl(ByRef MyForm As MyForm) As Boolean
        Try
            ' The key is opened for reading only and closed again. A missing key or value lands in
            ' the Catch and leaves the text box unchanged.
            Using anahtar As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\ORNEKYAZILIMEVI\SELLENIA2015")
                Dim vt As String = anahtar.GetValue("VERITABANI").ToString
                MyForm.TextBoxVeriTabani.Text = vt
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function wsExists(ByVal wsName As String) As Boolean
        On Error GoTo Err_Handler


        For Each wsName_loopVariable As Object In Globals.ThisAddIn.Application.ActiveWorkbook.Sheets
            wsExists = wsName = wsName_loopVariable.Name
            If wsExists Then Exit Function
        Next

' Reached after a loop with no match too; an empty description then means no error occurred, so
' the result stays False.
Err_Handler:
        If Err.Description <> "" Then
            MsgBox("An error occured, the error is " & (Err.Description) & ".")
            GoTo Exit_Function
        End If

Exit_Function:
    End Function

End Module
