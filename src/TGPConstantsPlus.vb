Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports System.Windows
Imports Microsoft.Office
Imports Microsoft.Office.Tools
Imports ICSharpCode.SharpZipLib
Imports Microsoft.Web.WebView2.Core

Friend Partial Class TGPConstantsPlus

End Class
