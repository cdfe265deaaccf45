Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

End Class
