' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6), which
' is not to be had here. It holds only the members that PreScoredForm calls: Format and the
' RadioButtonArray of the day buttons.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>
        ''' Formats a value with a VB6 style pattern such as "00" or "#0.0".
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function
    End Module

    ''' <summary>
    ''' Radio buttons known by an index, whose CheckedChanged events arrive as one event.
    ''' </summary>
    Public Class RadioButtonArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly buttons As New Dictionary(Of Short, RadioButton)

        Public Event CheckedChanged As EventHandler

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As RadioButton, ByVal Index As Short)
            buttons(Index) = o
            AddHandler o.CheckedChanged, AddressOf OnCheckedChanged
        End Sub

        Public Function GetIndex(ByVal o As RadioButton) As Short
            For Each pair As KeyValuePair(Of Short, RadioButton) In buttons
                If pair.Value Is o Then Return pair.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As RadioButton
            Get
                Return buttons(Index)
            End Get
        End Property

        Private Sub OnCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
