Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Search criteria; an empty one asks for the signed-in user's hospital.</summary>
    Public Class Criteria
    End Class

End Namespace
