Namespace Redemption

    ''' <summary>
    ''' Creates the Redemption objects through their COM ProgIds, so the Redemption registered on the
    ''' machine is used.
    ''' </summary>
    Public Class RedemptionLoader

        Public Shared Function new_RDOSession() As Global.Redemption.RDOSession
            Return CType(CreateObject("Redemption.RDOSession"), Global.Redemption.RDOSession)
        End Function

        Public Shared Function new_SafeMailItem() As Global.Redemption.SafeMailItem
            Return CType(CreateObject("Redemption.SafeMailItem"), Global.Redemption.SafeMailItem)
        End Function

        Public Shared Function new_SafeAppointmentItem() As Global.Redemption.SafeAppointmentItem
            Return CType(CreateObject("Redemption.SafeAppointmentItem"), Global.Redemption.SafeAppointmentItem)
        End Function

    End Class

End Namespace
