Imports System.IO
Imports System.Text
Imports DravaLia.Utility
Imports Xunit

Public Class Part1ExportTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "p1export_" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("shift_jis")

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_dir, True)
    End Sub

    <Fact>
    Public Sub CsvWriterQuotesDelimitsAndWritesShiftJis()
        Dim file As String = Path.Combine(_dir, "out.csv")
        Using w As New DravaLia.IO.ExportCsvWriter
            w.Open(file, False)
            w.WriteFieldAppend("a""b")
            w.WriteFieldAppend(12)
            w.WriteFieldEnd()
            w.IsEncircle = False
            w.Delimiter = vbTab
            w.WriteFieldAppend("日本")
            w.WriteFieldAppend(1.5D)
            w.WriteFieldEnd()
            w.Close()
            Assert.Equal(2, w.WriteRows)
        End Using
        Assert.Equal({"""a""""b"",""12""", "日本" & vbTab & "1.5"}, System.IO.File.ReadAllLines(file, SJis))
        Assert.Equal(SJis.GetBytes("日本"), System.IO.File.ReadAllBytes(file).Skip(12).Take(4).ToArray())

        ' unquoted, an empty first field still takes its place
        Using w As New DravaLia.IO.ExportCsvWriter With {.IsEncircle = False}
            w.Open(file, False)
            w.WriteFieldAppend("")
            w.WriteFieldAppend("a")
            w.WriteFieldEnd()
            w.Close()
        End Using
        Assert.Equal({",a"}, System.IO.File.ReadAllLines(file, SJis))
    End Sub

    <Fact>
    Public Sub FixedWriterPadsToExactShiftJisBytes()
        Dim file As String = Path.Combine(_dir, "out.txt")
        Using w As New DravaLia.IO.ExportFixedWriter
            w.Open(file, False)
            w.WriteFieldAppendPadRight("あい", 6)
            w.WriteFieldAppendPadLeft("12", 5, "0"c)
            w.WriteFieldAppendPadRight("ab", 9, "　"c)
            w.WriteFieldAppendPadLeft("あb", 9, "　"c)
            w.WriteLine()
            w.Close()
        End Using
        Dim line As String = System.IO.File.ReadAllLines(file, SJis)(0)
        Assert.Equal("あい  00012ab　　　 　　　あb", line)
        Assert.Equal(6 + 5 + 9 + 9, SJis.GetByteCount(line))
    End Sub

    <Fact>
    Public Sub XmlLookupAndXmlFileHelpers()
        Dim xml As String = Path.Combine(_dir, "msg.xml")
        System.IO.File.WriteAllText(xml, "<root><msg id=""a"">x</msg><msg id=""b'c"">y&amp;z</msg></root>")
        Using r As New DravaLia.IO.XmlReader(xml)
            Assert.Equal("x", r.GetNodeValue("msg", "a"))
            Assert.Equal("y&amp;z", r.GetNodeValue("msg", "b'c"))
            Assert.Equal("", r.GetNodeValue("msg", "none"))
        End Using

        Dim conf As String = Path.Combine(_dir, "conf.xml")
        SharedIO.SimpleXmlDocumentWrite(conf, "last", "C:\x.csv", True, True)
        SharedIO.SimpleXmlDocumentWrite(conf, "last", "C:\y.csv")
        Assert.Equal("C:\y.csv", SharedIO.SimpleXmlDocumentRead(conf, "last"))
        Assert.Equal("def", SharedIO.SimpleXmlDocumentRead(conf, "other", "def"))
        Assert.Throws(Of DravaLia.Exceptions.BaseException)(Sub() SharedIO.SimpleXmlDocumentWrite(conf, "other", "v"))

        Dim ser As String = Path.Combine(_dir, "ser.xml")
        SharedIO.XmlSerialize(ser, GetType(DravaLia.Entity.OpenFileDialogSaveEntity), New DravaLia.Entity.OpenFileDialogSaveEntity With {.FilePath = "パス.csv"})
        Assert.Equal("パス.csv", DirectCast(SharedIO.XmlDeSerialize(ser, GetType(DravaLia.Entity.OpenFileDialogSaveEntity)), DravaLia.Entity.OpenFileDialogSaveEntity).FilePath)
    End Sub

End Class
