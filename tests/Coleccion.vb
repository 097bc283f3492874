''' <summary>
''' The tests share the program's module state, its windows and the web-service stand-in: they run
''' one at a time.
''' </summary>
<CollectionDefinition("ui", DisableParallelization:=True)>
Public Class ColeccionUi
    Implements ICollectionFixture(Of ServidorWs)
End Class
