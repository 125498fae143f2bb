' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not on
' this machine: only the members that DaldaLin calls.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A VB6 control array of option buttons, each reached by the index it was given.</summary>
    Public Class RadioButtonArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly buttons As New Dictionary(Of Short, RadioButton)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal Button As RadioButton, ByVal Index As Short)
            buttons(Index) = Button
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As RadioButton
            Get
                Return buttons(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Module Support
        ''' <summary>VB6's Format, handed on to Microsoft.VisualBasic's.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function
    End Module

End Namespace
