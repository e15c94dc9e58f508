Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' A type with no members, taken as a list by Create and Update.
    ''' </summary>
    Public Class InfertilityObstDto
    End Class

    ''' <summary>
    ''' Also a type with no members.
    ''' </summary>
    Public Class InfertilitySemenDto
    End Class

End Namespace
