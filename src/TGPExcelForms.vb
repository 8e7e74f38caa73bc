Partial Public Class TGPExcelForms

End Class
