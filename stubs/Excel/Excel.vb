' Excel interop: no file of either part calls CreateObject("Excel.Application") or an Excel type (only unused
' Imports Microsoft.Office.Interop.Excel), so nothing stands in here; EPPlus 4.5.3.3 does the project's Excel work.
