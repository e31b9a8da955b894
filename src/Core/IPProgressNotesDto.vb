Namespace Cylaza.Mediware.CAS.Core
    Public Class IPProgressNotesDto
        Public PrevVsdDate As Date
        Public CV_SLNO As String
        Public NotesType As String
        Public IRC_PAIN As String
        Public IRC_SLEEP As String
        Public IRC_URINE As String
        Public IRC_MOTION As String
        Public IRC_DRAINAGE As String
        Public IRN_DRAINAGEVOL As Integer
        Public IRC_DRESSING As String
        Public IRC_REMARKS As String
        Public CarePlan As String
        Public IRC_ROUNDSDO_CODE As String
        Public IRD_ROUNDSDATESelect As String
        Public IRD_ROUNDSDATE As Date
        Public IRC_DIET As String
        Public IRN_PAINSCORE As Integer
        Public IRC_NUTRITION As String
        Public IRC_POSTED As String
        Public IRC_DESIRED As String
        Public IRC_TREATFINISH As String
    End Class
End Namespace
