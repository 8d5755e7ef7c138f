''' <summary>The small window shown while Junkai or 強制取得 imports.</summary>
Public Class getting

    ''' <summary>Called when the import ends: closes the window.</summary>
    Public Sub fc(n As Integer)
        Me.Close()
    End Sub
End Class
