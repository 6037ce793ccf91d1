Module modLayers
    Public Sub InitLayers()
        Dim i As Integer
        'set all layers visible
        For i = 0 To 9
            ' LayerVisible is declared with upper bound 9, so indices 0 to 9 cover all ten layers.
            LayerVisible(i) = True
        Next i
    End Sub

End Module
