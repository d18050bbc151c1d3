''' <summary>
''' Friend class whose constructor does nothing beyond calling InitializeComponent.
''' </summary>
Friend Class fm_adjustment

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
