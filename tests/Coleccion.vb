''' <summary>The tests share the program's module state and its windows: they run one at a time.</summary>
<CollectionDefinition("ui", DisableParallelization:=True)>
Public Class ColeccionUi
End Class
