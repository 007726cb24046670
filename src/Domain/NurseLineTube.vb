Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' A line or tube with the activity and entry date that a save works on.
    ''' </summary>
    Public Class NurseLineTube
        Public Property ltn_slno As Integer
        Public Property ltc_maindesc As String
        Public Property lac_activity As String
        Public Property lan_order As Integer
        Public Property lad_entdate As Date
    End Class

    ''' <summary>
    ''' The status ("Y" or "N") saved for one care item and activity.
    ''' </summary>
    Public Class NurseLineTubeSett
        Inherits NurseLineTube
        Public Property ltc_status As String
    End Class

End Namespace
