''' <summary>
''' State of a workflow request as GetApplicationState returns it: the EntscheidungID of the last
''' recipient. A decider who has not decided yet has 0, a final approval writes 2 and a final refusal
''' 4. A decision passed on to a further decider (1 or 3) is never last, because the further decider
''' is appended with 0. -1 (no request data) matches no member.
''' </summary>
Public Enum AppState As Integer
    isPending = 0
    isApproved = 2
    isDeclined = 4
    MissingConvLog = 5
    Message2Recipient = 6
End Enum
