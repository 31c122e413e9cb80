''' <summary>
''' Checks AVLRecord's IO list and TerminalCollection. In the IO list an absent id reads 0, setting
''' an existing id replaces its value and a new id is appended, and the element held from the
''' earlier array keeps its old value. In the collection a terminal is found by id or by name,
''' Modify moves it to the end and Remove drops one.
''' </summary>
Public Class DataTests
    <Fact>
    Public Sub AVLRecord_IO_values_read_replace_and_append()
        Dim r As New AVLRecord
        Assert.Equal(0, r.GetIOValue(1))
        r.SetIOValue(9, 5)
        Assert.Equal(5, r.GetIOValue(9))
        r.IoElem = {New IOElement With {.Id = 1, .Value = 1}, New IOElement With {.Id = 145, .Value = 300}}
        Dim old = r.IoElem
        r.SetIOValue(145, 250)
        r.SetIOValue(66, 12500)
        Assert.Equal(250, r.GetIOValue(145))
        Assert.Equal(12500, r.GetIOValue(66))
        Assert.Equal(3, r.IoElem.Length)
        Assert.Equal(300, old(1).Value)
    End Sub

    <Fact>
    Public Sub TerminalCollection_finds_by_id_and_name_and_modify_moves_to_end()
        Dim c As New TerminalCollection
        For Each id As UInteger In {7UI, 9UI, 11UI}
            c.Add(id, 0, "B " & id, TerminalsType.FM, 1, Nothing, "G", "", "", 0, 0, 0, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0, 0, 0, 0, Nothing, False, "", 0, Nothing, "")
        Next
        Assert.Equal(1, c.IndexOf(9UI))
        Assert.Equal(2, c.IndexOf("B 11"))
        Dim t = c(9UI)
        t.Group = "Nou"
        c.Modify(t)
        ' Id 9 was at index 1; after Modify it is at 2, the last.
        Assert.Equal(2, c.IndexOf(9UI))
        Assert.Equal("Nou", c("B 9").Group)
        c.Remove(7UI)
        Assert.Equal(2, c.Count)
    End Sub
End Class
