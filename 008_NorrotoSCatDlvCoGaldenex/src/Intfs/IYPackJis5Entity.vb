Namespace Intfs
''' <summary>
''' All fields, including AcceptDate and CreateDate, are plain strings, so this interface fixes
''' neither their format nor their length. Any parsing or padding is left to the code that fills or
''' reads them.
''' </summary>
Public Interface IYPackJis5Entity
    ''' <summary> ＪＩＳコード </summary> 
    Property JisCode As String
    ''' <summary> 都道府県漢字 </summary> 
    Property Prefectures As String
    ''' <summary> 市区町村漢字 </summary> 
    Property City As String
    ''' <summary> 大口事業所個別番地等漢字 </summary> 
    Property Ward As String
    ''' <summary> 荷分け区分 </summary> 
    Property SiwakeCode As String
    ''' <summary> 受付日付 </summary> 
    Property AcceptDate As String
    ''' <summary> 更新区分 </summary> 
    Property UpdKbn As String
    ''' <summary> 都道府県カナ </summary> 
    Property PrefecturesKana As String
    ''' <summary> 市区町村カナ </summary> 
    Property CityKana As String
    ''' <summary> 大口事業所個別番地等カナ </summary> 
    Property WardKana As String
    ''' <summary> 追加カナキー１ </summary> 
    Property AddKey1 As String
    ''' <summary> 追加カナキー２ </summary> 
    Property AddKey2 As String
    ''' <summary> 予備 </summary> 
    Property Filler As String
    ''' <summary> ロード処理日付 </summary> 
    Property CreateDate As String

End Interface
End Namespace
