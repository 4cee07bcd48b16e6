' Excel interop stand-in (CreateObject("Excel.Application")) writing workbooks with EPPlus 4.5.3.3.
