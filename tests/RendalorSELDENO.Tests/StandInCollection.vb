Imports Xunit

''' <summary>The library tests that talk to the tester share one stand-in.</summary>
<CollectionDefinition("StandIn")>
Public Class StandInCollection
    Implements ICollectionFixture(Of StandInFixture)
End Class
