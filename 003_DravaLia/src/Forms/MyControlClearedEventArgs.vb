' Event data reporting that a clear was done, with the ControlClearMode used and the container it
' was applied to. Both values are fixed at construction and exposed read-only.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Forms
    Public Class MyControlClearedEventArgs
        Inherits EventArgs

        Private _clearMode As EnumType.ControlClearMode
        Private _targetContainer As Control

        ''' <summary>
        ''' Stores both arguments as given, with no check, so TargetContainer may be Nothing if the
        ''' caller passes Nothing.
        ''' </summary>
        Public Sub New(cmode As EnumType.ControlClearMode, trg As Control)
            _clearMode = cmode
            _targetContainer = trg
        End Sub

        Public ReadOnly Property ClearMode() As EnumType.ControlClearMode
            Get
                Return _clearMode
            End Get
        End Property

        Public ReadOnly Property TargetContainer() As Control
            Get
                Return _targetContainer
            End Get
        End Property

    End Class

End Namespace
