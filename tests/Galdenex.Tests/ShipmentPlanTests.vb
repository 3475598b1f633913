Imports System.IO
Imports System.Text
Imports Norroto.SCat.DlvCo.Galdenex.Entity
Imports Norroto.SCat.DlvCo.Galdenex.Forms
Imports Xunit

Public Class ShipmentPlanTests

    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("shift_jis")

    Private Shared Function NewDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "galdenex_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function Record(w As ShipmentPlanEdiFixedWriter, kbn As String, no As String) As ShipmentPlanEntity
        Dim e = w.CreateWriteEntity()
        e.SyukaYoteiStrkKbn = kbn
        e.ShipmentNumber = no
        e.InvoiceNumber = "１２３４５６７８９０１２"
        e.TdkTel = "03-1234-5678"
        e.TdkName = "山田太郎"
        e.TdkZip = "1000001"
        e.TdkAddrAll = "東京都千代田区丸の内一丁目"
        e.FareRequestCode = "012345678901"
        e.AssortmentCode = "0123456"
        e.SizeCode = "0060"
        e.ItemPrice = 1500D
        e.ShipmentPlanDate = "20240410"
        e.NiTodokesakiTutiKibouFlg = "2"
        Return e
    End Function

    Private Shared Function Text(bytes As Byte(), start As Integer, len As Integer) As String
        Return SJis.GetString(bytes, start, len)
    End Function

    <Fact>
    Public Sub WritesEachLayoutFamily()
        Dim d = NewDir()
        Using w As New ShipmentPlanEdiFixedWriter With {.ExportFileAction = ShipmentPlanEdiFixedWriter.ExportFileActionList.OverWrite}
            ' 1220 layout (plain and mail variant): 1220 bytes + CRLF each.
            Dim f1220 = Path.Combine(d, w.ExportFileName)
            Assert.True(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {Record(w, "0", "A1"), Record(w, "6", "A2")}, f1220))
            Dim b = File.ReadAllBytes(f1220)
            Assert.Equal("suyotei2.dat", w.ExportFileName)
            Assert.Equal(2 * 1222, b.Length)
            Assert.Equal("A1" & Space(18) & "123456789012" & "03-1234-5678" & "山田太郎" & Space(22) & "1000001" & "東京都千", Text(b, 0, 89))
            Assert.Equal("代田区丸の内一丁目" & Space(6), Text(b, 89, 24))
            Assert.Equal("0001500", Text(b, 544, 7))
            Assert.Equal(vbCrLf, Text(b, 1220, 2))
            ' Mail block of the second record: notice flag "2" is written as used ("1"), mail kind "" as PC ("1").
            Assert.Equal("1", Text(b, 1222 + 604, 1))
            Assert.Equal("1", Text(b, 1222 + 665, 1))
            ' Receive-selection layout "8": full-width message and home address keep 1220 bytes + CRLF.
            Dim r8 = Record(w, "8", "A3")
            r8.NiTodokesakiMessage = "お届け前にご連絡ください"
            r8.NiTodokesakiHomeAddr1 = "東京都"
            r8.NiTodokesakiHomeAddr2 = "千代田区丸の内"
            r8.NiTodokesakiHomeAddr3 = "一丁目１番１号"
            r8.NiTodokesakiHomeAddr4 = "丸の内ビル"
            Assert.True(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {r8}, f1220))
            b = File.ReadAllBytes(f1220)
            Assert.Equal(1222, b.Length)
            Assert.Equal("東京都" & Space(2) & "千代田区丸の内" & Space(10), Text(b, 837, 32))

            ' 992 layout: 992 bytes, no line end.
            w.SyukaYoteiStrkKbn = "2"
            Assert.Equal("suyotei.dat", w.ExportFileName)
            Dim f992 = Path.Combine(d, w.ExportFileName)
            Assert.True(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {Record(w, "2", "B1"), Record(w, "7", "B2")}, f992))
            b = File.ReadAllBytes(f992)
            Assert.Equal(2 * 992, b.Length)
            Assert.Equal("B2", Text(b, 992, 2))
            Assert.DoesNotContain(CByte(13), b)

            ' MAX layout "3": variable length, ends with CRLF.
            w.SyukaYoteiStrkKbn = "3"
            Assert.Equal("maxlayout.dat", w.ExportFileName)
            Dim fMax = Path.Combine(d, w.ExportFileName)
            Assert.True(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {Record(w, "3", "C1")}, fMax))
            b = File.ReadAllBytes(fMax)
            Assert.Equal(1827, b.Length)
            Assert.Equal("C1" & Space(21) & "123456789012", Text(b, 0, 35))
            Assert.Equal(vbCrLf, Text(b, 1825, 2))
        End Using
    End Sub

    <Fact>
    Public Sub SplitsFilesBySplitRecord()
        Dim d = NewDir()
        Using w As New ShipmentPlanEdiFixedWriter With {.ExportFileAction = ShipmentPlanEdiFixedWriter.ExportFileActionList.OverWrite, .SplitRecord = 2}
            Dim list As New List(Of ShipmentPlanEntity) From {Record(w, "0", "1"), Record(w, "0", "2"), Record(w, "0", "3")}
            Assert.True(w.CreateShipmentPlanFiles(list, d, True))
            Assert.Equal(2 * 1222, File.ReadAllBytes(d & "\suyotei\1\suyotei2.dat").Length)
            Dim last = File.ReadAllBytes(d & "\suyotei\2\suyotei2.dat")
            Assert.Equal(1222, last.Length)
            Assert.Equal("3", Text(last, 0, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ExistingFileRefused()
        Dim f = Path.Combine(NewDir(), "suyotei2.dat")
        File.WriteAllText(f, "old")
        Dim shown As New List(Of String)
        Using w As New ShipmentPlanEdiFixedWriter With {.ExportFileAction = ShipmentPlanEdiFixedWriter.ExportFileActionList.SameFileError},
              closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form)().ToList()
                        shown.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(box)))
                        Dim no = box.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text = "No")
                        If no Is Nothing Then box.Close() Else no.PerformClick()
                    Next
                End Sub
            closer.Start()
            Assert.False(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {Record(w, "0", "1")}, f))
            Assert.Contains(shown, Function(s) s IsNot Nothing AndAlso s.StartsWith("指定されたファイルが存在します。"))
            ' ShowQesMessage asks MSGW071Q; "No" keeps the file.
            w.ExportFileAction = ShipmentPlanEdiFixedWriter.ExportFileActionList.ShowQesMessage
            Assert.False(w.CreateShipmentPlanFile(New List(Of ShipmentPlanEntity) From {Record(w, "0", "1")}, f))
            Assert.Contains(shown, Function(s) s IsNot Nothing AndAlso s.Contains("上書きしてもよろしいですか？") AndAlso s.Contains(f))
        End Using
        Assert.Equal("old", File.ReadAllText(f))
    End Sub

End Class
