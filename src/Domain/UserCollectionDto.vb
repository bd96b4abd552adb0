Namespace Cylaza.Mediware.CAS.Domain

    ' One user collection entry: COL_USER is the user collected from, COL_USCODE the one who enters it
    ' (the daily check and the list filter on COL_USCODE as the user collected from).
    Public Class UserCollectionDto
        Public Property COL_DUCSLNO As String = ""
        Public Property COL_DOCNO As String = ""
        Public Property COL_MHCODE As String = ""
        Public Property COL_USER As String = ""
        Public Property COL_USCODE As String = ""
        Public Property COL_DATE As Date
        Public Property COL_FDATE As Date
        Public Property COL_TDATE As Date
        Public Property COL_AMT As Double
        Public Property COL_ACTAMT As Double
        Public Property COL_REMARKS As String = ""
        Public Property COL_FINYEAR As String = ""
        Public Property COL_YEAR As Integer
        Public Property COL_CANCEL As String = ""
        Public Property COL_BEFORE As String = ""
        Public Property COL_AFTER As String = ""
        Public Property CMC_SLNO As String = ""
    End Class

    Public Class HospitalSettingsDto
        Public Property HospitalDecimal As Integer
    End Class

End Namespace
