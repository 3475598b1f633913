' Part of DataGridViewExBase that declares the delegate types for the grid's error-check, search,
' edit-format, row-delete and row-select events, its public option enums, and a few private
' helpers. The helpers raise UserRowSelect for a row index, ask for confirmation before a row
' delete, and end an in-progress cell edit before reporting whether the current cell has an error.
' DoCheckUserEdit sets the _isDoCheckAction and _cellEnterForceNoEdit flags only for the duration
' of its EndEdit calls.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Data.SqlClient
Imports DravaLia.Errors
Imports DravaLia.EnumType
Imports DravaLia.Entities
Imports DravaLia.Validation

Namespace Forms

    Partial Public Class DataGridViewExBase
        Inherits DataGridView
        Implements Intfs.IControlClear
        Implements Intfs.IUserModified


        '行の削除時に警告を出すか（False：出さない　True：出す）

        '入力中のエラーチェック

        '/// <summary>
        '/// 違う行を選択時、呼ばれます
        '/// </summary>

#Region "define const value"


#End Region

#Region "define delegete"

        Private Delegate Function CellCounter(ByRef val As Integer, max As Integer) As Boolean

        Public Delegate Sub CellErrorCheckedEventHandler(sender As Object, e As CellErrorCheckedEventArgs)

        Public Delegate Sub CellErrorCheckingEventHandler(sender As Object, e As CellErrorCheckingEventArgs)

        Public Delegate Sub CellUserEditErrorEventHandler(sender As Object, e As CellUserEditErrorEventArgs)

        Public Delegate Sub ColumnControlSearchedEventHandler(sender As Object, e As ColumnControlSearchedEventArgs)

        Public Delegate Sub ColumnControlSearchingEventHandler(sender As Object, e As ColumnControlSearchingEventArgs)

        Public Delegate Sub ColumnSemiAutoSearchEventHandler(sender As Object, e As ColumnSemiAutoSearchEventArgs)

        Public Delegate Sub ColumnUserControlSearchEventHandler(sender As Object, e As ColumnUserControlSearchEventArgs)

        Public Delegate Sub GridBeginErrorCheckedEventHandler(sender As Object, e As GridBeginErrorCheckedEventArgs)

        Public Delegate Sub GridBeginErrorCheckingEventHandler(sender As Object, e As GridBeginErrorCheckingEventArgs)

        Public Delegate Sub GridEndErrorCheckedEventHandler(sender As Object, e As GridEndErrorCheckedEventArgs)

        Public Delegate Sub GridEndErrorCheckingEventHandler(sender As Object, e As GridEndErrorCheckingEventArgs)

        Public Delegate Sub RowErrorCheckedEventHandler(sender As Object, e As RowErrorCheckedEventArgs)

        Public Delegate Sub RowErrorCheckingEventHandler(sender As Object, e As RowErrorCheckingEventArgs)

        Public Delegate Sub UserFormatCellBeginEditEventHandler(sender As Object, e As UserFormatCellBeginEditEventArgs)

        Public Delegate Sub UserFormatCellEndEditEventHandler(sender As Object, e As UserFormatCellEndEditEventArgs)

        Public Delegate Sub UserPreDeletingRowEventHandler(sender As Object, e As UserPreDeletingRowEventArgs)

        ''' <summary>
        ''' 違う行を選択時、呼ばれます
        ''' </summary>
        Public Delegate Sub UserRowSelectEventHandler(sender As Object, e As UserRowSelectEventArgs)

#End Region

#Region "define enum"

        Public Enum CellMoveModeType As Integer
            GridDefault = 0
            NoMove = 1
            EnterRight = 2
            EnterRightMore = 3
            EnterRightNextControl = 4
            EnterBottom = 5
            EnterBottomMore = 6
            EnterBottomNextControl = 7
            EnterBottomRight = 8
            EnterBottomRightMore = 9
            EnterBottomRightNextControl = 10
            ''' <summary>
            ''' Toukiwaku is an alias with the same value as GridDefault (0), so the two cannot be
            ''' told apart at run time.
            ''' </summary>
            Toukiwaku = GridDefault
        End Enum

        ''' <summary>
        ''' None and NotAction both equal 0, so they compare equal and name the same setting.
        ''' </summary>
        Public Enum DeleteEmptyRowsType As Integer
            None = 0
            ForErrorCheckAll = 1
            NotAction = 0
        End Enum

        Public Enum DrawHeaderSeqList As Integer
            None = 0
            RowNumber = 1
            RowNumberUnFormat = 2
        End Enum

        ''' <summary>
        ''' Protected Friend makes the export type list visible to derived classes and to the same
        ''' assembly only.
        ''' </summary>
        Protected Friend Enum GridDataExportTypeList As Integer
            Csv = 0
            Xls = 1
        End Enum

#End Region

#Region "userdefine event method"

        ''' <summary>
        ''' ユーザーによる行の選択が行われた時に実行
        ''' </summary>
        Private Sub RaiseUserRowSelectEvent(row As Integer)
            ' Raises nothing when the grid has no rows or no current cell. Otherwise row must be a
            ' valid index, since Me.Rows(row) is read directly.
            If Me.Rows.Count >= 1 AndAlso Me.CurrentCell IsNot Nothing Then
                Dim args As New UserRowSelectEventArgs(Me.Rows(row))
                RaiseEvent UserRowSelect(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' RowDeleting 実行時　メッセージのボタンでYesNo選択し結果返す　TrueOK False中止
        ''' </summary>
        Private Function RowDeleteMsg() As Boolean
            ' AndAlso stops before the dialog when _isRowDeleteMsg is False, so the delete goes
            ' ahead with no prompt. Only a No answer returns False, and every other result lets
            ' the delete continue.
            If Me._isRowDeleteMsg AndAlso MessageBoxExBase.ShowQues("指定された行を削除してもよろしいですか？", Not Me._isRowDeleteMsgBtnYes) =
                Windows.Forms.DialogResult.No Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' [Not IsDoCheckCellEndEdit]項目がエラーならエラーイベントを発生。
        ''' [Mode = AllCheck]だけ実行
        ''' </summary>
        Private Function DoCheckUserEdit(cellValue As Object) As Boolean

            ' _isDoCheckAction and _cellEnterForceNoEdit are True while this EndEdit runs. Finally
            ' clears the one and restores the other on every path, including the early return.
            Dim editCell As Point = Me.CurrentCellAddress
            ' The current value is saved so Finally can restore it whether EndEdit succeeds,
            ' throws or returns early.
            Dim forceNoEdit As Boolean = _cellEnterForceNoEdit
            Try
                '編集終了
                _isDoCheckAction = True
                _cellEnterForceNoEdit = True
                Me.EndEdit()
                ' Under Mono, EndEdit on a typed new row moves the current cell down to the next
                ' new row; it is put back so the checks and the next-cell move start from the
                ' edited cell.
                If Me.CurrentCellAddress <> editCell Then
                    Me.CurrentCell = Me(editCell.X, editCell.Y)
                    Me.EndEdit()
                End If

            Catch ex As InvalidOperationException
                ' When EndEdit throws InvalidOperationException, the method reports success and
                ' skips both the cell check and the IsErrorCell test.
                Return True
            Finally
                _isDoCheckAction = False
                _cellEnterForceNoEdit = forceNoEdit
            End Try

            ' The explicit cell check runs only when end-of-edit checking is switched off and the
            ' mode is AllCheck. In every other case, only the cell's existing error state decides
            ' the result.
            If Not Me.IsDoCheckCellEndEdit AndAlso Me._runErrorCheck = ControlErrorCheckMode.AllCheck Then
                'セルチェック
                If Not Me.ErrorCheckCell(Me.CurrentCellAddress.X, Me.CurrentCellAddress.Y, cellValue, True) Then

                    ' The event is raised only for a failed check, and the method then returns
                    ' False without consulting IsErrorCell.
                    Dim MEAError As New CellUserEditErrorEventArgs(Me.CurrentCell, True)
                    RaiseEvent CellUserEditError(Me, MEAError)
                    Return False
                End If
            End If

            ' The result is the inverse of IsErrorCell for the current cell: True
            ' there gives False.
            If Me.IsErrorCell(Me.CurrentCell) Then
                Return False
            Else
                Return True
            End If

        End Function


#End Region

    End Class
End Namespace
