' Prepares a purchase-order worksheet in Excel and exposes a COM class whose numeric functions
' other programs can call. The form routine fetches one Range after another from the worksheet it
' is given and writes formulas, dropdown lists and conditional formats into fixed cells, mainly
' the line rows 16 to 31. Its Copy and Paste steps rely on the selection set just before them, so
' their order matters. The formulas and lists name workbook tables such as tbl_INV_Items, and any
' exception ends the remaining steps without being reported. The COM class adds and removes its
' own registry key during registration.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Partial Public Class TGPExcelForms

    ''' <summary>
    ''' Steps run top to bottom inside one Try, so a failure partway through leaves the earlier
    ''' cells changed and the later ones untouched. activeWorkbook is used only to fetch the icon
    ''' set.
    ''' </summary>
    Friend Shared Sub TGPPOForm_Formulas(ByVal activeWorkbook As Workbook, ByVal newWorksheet As Worksheet)
        Try
            Dim rng As Range = CType(newWorksheet, _Worksheet).Range("B16:B31")
            rng.Select()
            ' A new condition is added last in the range's collection, which is why the next line
            ' moves it to the front.
            With CType(rng.FormatConditions.AddIconSetCondition, IconSetCondition)
                .IconSet = activeWorkbook.IconSets(XlIconSet.xl4TrafficLights)
            End With
            ' After SetFirstPriority the icon set sits at index 1, so every FormatConditions(1)
            ' below refers to it.
            rng.FormatConditions(rng.FormatConditions.Count).SetFirstPriority
            With (rng.FormatConditions(1))
                .ReverseOrder = False
                ' The cell shows only the icon and hides its number.
                .ShowIconOnly = True
            End With

            ' The first three criteria are given number thresholds 1, 2 and 3 with red, yellow and
            ' green circles.
            With (rng.FormatConditions(1).IconCriteria(1))
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 1
                .Operator = 7
                .Icon = XlIcon.xlIconRedCircleWithBorder
            End With

            With (rng.FormatConditions(1).IconCriteria(2))
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 2
                .Operator = 7
                .Icon = XlIcon.xlIconYellowCircle
            End With

            With (rng.FormatConditions(1).IconCriteria(3))
                .Type = XlConditionValueTypes.xlConditionValueNumber
                .Value = 3
                .Operator = 7
                .Icon = XlIcon.xlIconGreenCircle
            End With

            rng = CType(newWorksheet, _Worksheet).Range("H6:I6")
            ' The header shows column 2 of tbl_PUR_Vendors for the ID held in
            ' frmTGP_PurchaseOrderWork_VendorID, and IFNA blanks it when the ID is not found. The
            ' formula has no cell references, so the R1C1 notation changes nothing.
            rng.FormulaR1C1 = "=IFNA(VLOOKUP(frmTGP_PurchaseOrderWork_VendorID,tbl_PUR_Vendors,2,FALSE),"""")"

            rng = CType(newWorksheet, _Worksheet).Range("C16")
            rng.Select()
            ' Numbers a row when its vendor item (D) or item (O) is filled, continuing from the
            ' highest number above it (header text in C15 counts as none). Example: items in rows
            ' 16 and 17 give C16 = 1 and C17 = 2; loaded lines hold their numbers as values.
            rng.Formula = "=IF(CONCATENATE(D16,O16)<>"""",MAX(C$15:C15)+1,"""")"
            ' This puts C16 on the clipboard for the Paste further down.
            rng.Copy()

            rng = CType(newWorksheet, _Worksheet).Range("C17:C31")
            ' Paste without a destination writes to the current selection, so this Select decides
            ' where the copies go. The relative references shift per row, so C17 reads D17, O17
            ' and C$15:C16.
            rng.Select()
            newWorksheet.Paste()

            rng = CType(newWorksheet, _Worksheet).Range("I16")
            ' Line total per row; for example, G16 = 3 and H16 = 2.5 give 7.5. The copy below
            ' shifts it to G17*H17 and so on.
            rng.Formula = "=G16*H16"
            rng.Select()
            rng.Copy()

            rng = CType(newWorksheet, _Worksheet).Range("I17:I31")
            rng.Select()
            newWorksheet.Paste()

            rng = CType(newWorksheet, _Worksheet).Range("F16:F31")

            With rng.Validation
                ' Validation.Add raises an error when a rule already exists, so the old rule is
                ' deleted first and the routine can run again on the same sheet.
                .Delete()
                .Add(Type:=XlDVType.xlValidateList,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlBetween,
                     Formula1:="=tbl_INV_UofM")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = "GP List"
                .ErrorTitle = ""
                .InputMessage = "Enter Unit of Measure"
                .ErrorMessage = ""
                .ShowInput = True
                ' With error alerts off, a value outside tbl_INV_UofM is still accepted, so the
                ' dropdown only suggests values.
                .ShowError = False
            End With

            rng = CType(newWorksheet, _Worksheet).Range("L16:L31")

            With rng.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlBetween,
                     Formula1:="=tbl_FIN_AccountsID")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = "GP List"
                .ErrorTitle = ""
                .InputMessage = "Enter a Account No"
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = False
            End With

            rng = CType(newWorksheet, _Worksheet).Range("O16:O31")

            With rng.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlBetween,
                     Formula1:="=tbl_INV_ItemsID")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = "GP List"
                .ErrorTitle = ""
                .InputMessage = "Enter a Item No"
                .ErrorMessage = ""
                .ShowInput = True
                ' Unlike the unit and account columns, this column rejects item numbers that are
                ' not in tbl_INV_ItemsID.
                .ShowError = True
            End With

            rng = CType(newWorksheet, _Worksheet).Range("D16:D31")
            ' The formula is written for D16, the range's first cell, so each row tests its own
            ' cell. Text longer than 30 characters after trimming turns the font to the colour set
            ' below.
            rng.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(TRIM(D16))>30")
            rng.FormatConditions(rng.FormatConditions.Count).SetFirstPriority
            With (rng.FormatConditions(1).Font)
                .Color = -16777024
                .TintAndShade = 0
            End With
            ' Conditions of lower priority on these cells are still applied when this one matches.
            rng.FormatConditions(1).StopIfTrue = False

            rng = CType(newWorksheet, _Worksheet).Range("H5:I5")

            With rng.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlBetween,
                     Formula1:="=tbl_PUR_VendorsID")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With

            rng = CType(newWorksheet, _Worksheet).Range("H11:I11")
            ' The functional currency fills the cells as a starting value, and the list below
            ' still lets the user pick another currency from tbl_FIN_Currency.
            rng.Formula = "=tbl_FIN_FunctionalCurrency"

            With rng.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateList,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlBetween,
                     Formula1:="=tbl_FIN_Currency")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With

            rng = CType(newWorksheet, _Worksheet).Range("D7")

            With rng.Validation
                .Delete()
                ' Only dates after the one in Formula1 are accepted, and a blank cell is allowed.
                .Add(Type:=XlDVType.xlValidateDate,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlGreater,
                     Formula1:="1/1/1900")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With

            rng = CType(newWorksheet, _Worksheet).Range("G7")

            With rng.Validation
                .Delete()
                .Add(Type:=XlDVType.xlValidateDate,
                     AlertStyle:=XlDVAlertStyle.xlValidAlertStop,
                     Operator:=XlFormatConditionOperator.xlGreater,
                     Formula1:="1/1/1900")
                .IgnoreBlank = True
                .InCellDropdown = True
                .InputTitle = ""
                .ErrorTitle = ""
                .InputMessage = ""
                .ErrorMessage = ""
                .ShowInput = True
                .ShowError = True
            End With

            rng = CType(newWorksheet, _Worksheet).Range("G8")
            ' This applies the same 30-character check as column D, here to one header cell.
            rng.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(TRIM(G8))>30")
            rng.FormatConditions(rng.FormatConditions.Count).SetFirstPriority
            With (rng.FormatConditions(1).Font)
                .Color = -16777024
                .TintAndShade = 0
            End With
            rng.FormatConditions(1).StopIfTrue = False

            rng = CType(newWorksheet, _Worksheet).Range("G9")
            ' This is the same check for G9.
            rng.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(TRIM(G9))>30")
            rng.FormatConditions(rng.FormatConditions.Count).SetFirstPriority
            With (rng.FormatConditions(1).Font)
                .Color = -16777024
                .TintAndShade = 0
            End With
            rng.FormatConditions(1).StopIfTrue = False

            rng = CType(newWorksheet, _Worksheet).Range("D9")
            ' This is the same check for D9.
            rng.FormatConditions.Add(Type:=XlFormatConditionType.xlExpression, Formula1:="=LEN(TRIM(D9))>30")
            rng.FormatConditions(rng.FormatConditions.Count).SetFirstPriority
            With (rng.FormatConditions(1).Font)
                .Color = -16777024
                .TintAndShade = 0
            End With
            rng.FormatConditions(1).StopIfTrue = False

            rng = CType(newWorksheet, _Worksheet).Range("P16:P31")
            ' RC[-1] means the same row, one column left, so P16 looks up O16 in column 2 of
            ' tbl_INV_Items and shows a blank when the item is missing.
            rng.FormulaR1C1 = "=IFNA(VLOOKUP(RC[-1],tbl_INV_Items,2,FALSE),"""")"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The (sender, e) signature matches an EventHandler, so this can be attached to a control
    ''' event. It shows a fixed message.
    ''' </summary>
    Public Shared Sub TGPFormLookup(sender As Object, e As EventArgs)
        MessageBox.Show("12345678")
    End Sub
End Class

Public Class tgpForms

End Class

''' <summary>
''' AutoDual creates a class interface that COM clients can bind to early or late, and ComVisible
''' exposes the type to COM.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ComVisible(True)>
Public Class TGPFormulas

    ''' <summary>
    ''' This halves the value, so 5 gives 2.5. Like DivideBy4, it follows Double rules, so no
    ''' exception is raised.
    ''' </summary>
    Public Function DivideBy2(ByVal D As Double) As Double
        Return D / 2
    End Function

    Public Function DivideBy4(ByVal D As Double) As Double
        Return D / 4
    End Function

    Function GetGP1(ByVal team As String, ByVal column As String) As Double
        Return Convert.ToDouble(2235)
    End Function

#Region "Register / Unregister Functions"

    ''' <summary>
    ''' Registration tools call this when the assembly is registered for COM. The empty Programmable
    ''' key under the class's CLSID lets Excel list the class as an automation add-in, so its public
    ''' functions can be used in cell formulas.
    ''' </summary>
    <ComRegisterFunction()>
    Public Shared Sub RegisterFunction(ByVal type As Type)
        ' Dermine the location in the registry that contains the control guid
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(GetSubkeyName(type)).Close()
    End Sub

    <ComUnregisterFunction()>
    Public Shared Sub UnregisterFunction(ByVal type As Type)
        ' Passing False means no error is raised when the key is already gone. Only the
        ' Programmable subkey is removed here.
        My.Computer.Registry.ClassesRoot.DeleteSubKey(GetSubkeyName(type), False)
    End Sub

    ''' <summary>
    ''' Guid.ToString gives the GUID without braces, so they are added here. The result has the form
    ''' CLSID\{GUID in upper case}\Programmable, and both register functions must use this same
    ''' path.
    ''' </summary>
    Private Shared Function GetSubkeyName(ByVal type As Type) As String
        Dim s As New System.Text.StringBuilder
        s.Append("CLSID\{")
        s.Append(type.GUID.ToString().ToUpper())
        s.Append("}\Programmable")
        Return s.ToString
    End Function

#End Region

End Class
