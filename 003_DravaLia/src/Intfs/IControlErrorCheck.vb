Imports DravaLia.Errors
Imports DravaLia.EnumType

Namespace Intfs
    ''' <summary>
    ''' セル／行／グリッド単位のエラーチェックを行うコントロール（グリッド）
    ''' </summary>
    Public Interface IControlErrorCheck
        ReadOnly Property ErrorProviderSetting As InputErrorProviderSetting
        ReadOnly Property IsErrorAll As Boolean
        ReadOnly Property IsErrorGrid As Boolean
        ReadOnly Property IsErrorGridOnly As Boolean
        ReadOnly Property IsErrorCell(cell As DataGridViewCell) As Boolean
        ReadOnly Property IsErrorRow(row As DataGridViewRow) As Boolean
        ReadOnly Property IsErrorRowOnly(row As DataGridViewRow) As Boolean
        Property RunErrorCheck As ControlErrorCheckMode
        Property IsErrorCheckForHide As Boolean
        Property IsErrorCheckForDisabled As Boolean
        Property IsErrorCheckForReadOnly As Boolean
    End Interface
End Namespace
