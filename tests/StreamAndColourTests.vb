Imports System.Text
Imports GARTERO.Shared.Color
Imports GARTERO.Shared.IO
Imports GARTERO.Shared.Parametrics

''' <summary>Jobs G8-G10: stream helpers, frame colours and brick sizing.</summary>
Public Class StreamAndColourTests

    ''' <summary>
    ''' The same two fixed GUIDs serve the text and the byte tests, always mapped OldGuid to
    ''' NewGuid, so every expected output is built from these fields rather than from literals.
    ''' </summary>
    Private Shared ReadOnly OldGuid As New Guid("eeafd985-9922-4305-85ec-5c9cd919dc21")
    Private Shared ReadOnly NewGuid As New Guid("0badf00d-1234-4321-abcd-0123456789ab")

    ''' <summary>The 18 bytes ReplaceGUID looks for: 0x09, GUID bytes 0-7, 0x11, GUID bytes 8-15.</summary>
    Private Shared Function Pattern(g As Guid) As Byte()
        ' ToByteArray gives the binary layout, in which the first three groups are little-endian,
        ' so these bytes are not in the order of the text form and the stream search must be fed
        ' them as built here.
        Dim b = g.ToByteArray()
        ' The 16 GUID bytes are split in two halves, each led by a marker byte (9, then &H11): 1 +
        ' 8 + 1 + 8 = 18 bytes. That is why every later check takes exactly 18 bytes.
        Return {CByte(9)}.Concat(b.Take(8)).Concat({CByte(&H11)}).Concat(b.Skip(8)).ToArray()
    End Function

    <Fact>
    Public Sub G8_Streams_CompressReadAndReplaceGuids()
        ' Twelve characters repeated 500 times gives 6000 highly repetitive bytes, so the
        ' smaller-than-input check below is a reliable expectation rather than luck.
        Dim data = Encoding.UTF8.GetBytes(String.Concat(Enumerable.Repeat("window,door;", 500)))
        Dim packed = StreamHelper.Compress(data)
        Assert.True(packed.Length < data.Length)
        ' The original length is passed in, and the returned stream must already be rewound to
        ' position 0. Otherwise reading it back would start at the end and compare an empty array.
        Using unpacked = StreamHelper.Decompress(packed, data.Length)
            Assert.Equal(0, unpacked.Position)
            Assert.Equal(data, StreamHelper.GetStreamAsByteArray(unpacked))
        End Using

        Dim map As New List(Of Tuple(Of Guid, Guid)) From {Tuple.Create(OldGuid, NewGuid)}
        ' This covers three cases: a match inside an attribute, a GUID absent from the map that
        ' must stay as it is, and a match that runs to the very last character. Interpolating a
        ' Guid uses its hyphenated lower-case form.
        Dim text = $"<a id=""{OldGuid}""/><b id=""{Guid.Empty}""/>{OldGuid}"
        Assert.Equal($"<a id=""{NewGuid}""/><b id=""{Guid.Empty}""/>{NewGuid}", StreamHelper.ReplaceGUIDs(text, map))

        ' The pattern lies across the end of the first 10000-byte chunk and again further on.
        Dim bytes(20999) As Byte
        ' The pattern occupies bytes 9990 to 10007, so 10 bytes fall before and 8 after the
        ' 10000-byte boundary. A search that restarts cleanly at each chunk would miss it.
        Pattern(OldGuid).CopyTo(bytes, 9990)
        ' This copy lies wholly inside the second chunk (15000 to 15017), so it checks that the
        ' search keeps going after a boundary match.
        Pattern(OldGuid).CopyTo(bytes, 15000)
        ' A MemoryStream built over an existing array writes into that same array, so the
        ' replacement can be checked on bytes after the stream is disposed.
        Using ms As New System.IO.MemoryStream(bytes)
            StreamHelper.ReplaceGUID(ms, OldGuid, NewGuid)
        End Using
        Assert.Equal(Pattern(NewGuid), bytes.Skip(9990).Take(18).ToArray())
        Assert.Equal(Pattern(NewGuid), bytes.Skip(15000).Take(18).ToArray())
        ' No byte of the new pattern is zero, so exactly 36 non-zero bytes remain only if both
        ' windows were rewritten and nothing outside them was touched.
        Assert.Equal(21000 - 36, bytes.Count(Function(x) x = 0))
    End Sub

    ''' <summary>Faults 12 and 13: short text, and a match right after a false start.</summary>
    <Fact>
    Public Sub ReplaceGuids_ShortText_AndMatchAfterFalseStart()
        Dim map As New List(Of Tuple(Of Guid, Guid)) From {Tuple.Create(OldGuid, NewGuid)}
        ' These inputs are shorter than a 36-character GUID, including the empty string, and must
        ' come back unchanged rather than fail.
        Assert.Equal("abc", StreamHelper.ReplaceGUIDs("abc", map))
        Assert.Equal("", StreamHelper.ReplaceGUIDs("", map))
        ' The match starts one character in and ends at the last character, so both the offset and
        ' the end of the text are exercised.
        Assert.Equal("x" & NewGuid.ToString(), StreamHelper.ReplaceGUIDs("x" & OldGuid.ToString(), map))

        ' A false start before the first match, and a second match straight after it.
        Dim bytes = {CByte(1), CByte(9)}.Concat(Pattern(OldGuid)).Concat(Pattern(OldGuid)).Concat({CByte(2), CByte(3)}).ToArray()
        ' The layout is [1, 9, pattern, pattern, 2, 3], 40 bytes in all. The lone 9 at index 1 is
        ' followed by another 9, so a scanner must drop the partial match and retry from index 2,
        ' not skip past it.
        Using ms As New System.IO.MemoryStream(bytes)
            StreamHelper.ReplaceGUID(ms, OldGuid, NewGuid)
        End Using
        ' The first match is expected at indices 2 to 19, straight after the false start.
        Assert.Equal(Pattern(NewGuid), bytes.Skip(2).Take(18).ToArray())
        ' The second match begins at index 20, immediately after the first replacement, so the
        ' scan must resume right at the end of a match.
        Assert.Equal(Pattern(NewGuid), bytes.Skip(20).Take(18).ToArray())
        ' The false-start 9 and the byte before it must stay as they were.
        Assert.Equal(New Byte() {1, 9}, bytes.Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub G9_Colours_EveryMaterial_RalList_AndHexToName()
        Dim ral = Colors.GetRalClassicColors()
        ' Hex values are compared lower-cased, so two RAL entries that differ only in letter case
        ' would count as duplicates.
        Assert.Equal(ral.Count(), ral.Select(Function(c) c.HexColor.ToLowerInvariant()).Distinct().Count())
        Assert.All(ral, Sub(c) Assert.Matches("^RAL \d{4}: .+$", c.GetName()))
        Assert.Equal("RAL 7016: Anthracite Grey", RalColor.Ral7016.ToString())
        Assert.Equal("White", PvcuColor.White.ToString())
        Assert.Equal("Oxford Blue", CompositeColor.OxfordBlue.GetName())

        ' Every FrameMaterialEnum value needs an entry here. The loop below indexes this
        ' dictionary for each enum member, so adding a member without a default makes the lookup
        ' throw.
        Dim defaults As New Dictionary(Of FrameMaterialEnum, INamedColor) From {
            {FrameMaterialEnum.PVCu, PvcuColor.White}, {FrameMaterialEnum.Aluminium, RalColor.Ral7016},
            {FrameMaterialEnum.AluminiumCladSoftwood, RalColor.Ral7016}, {FrameMaterialEnum.AluminiumCladPVCu, RalColor.Ral7016},
            {FrameMaterialEnum.None, RalColor.Ral7016}, {FrameMaterialEnum.Softwood, RalColor.Ral1015},
            {FrameMaterialEnum.Hardwood, RalColor.Ral8007}, {FrameMaterialEnum.Composite, RalColor.Ral5017}}
        For Each material As FrameMaterialEnum In [Enum].GetValues(GetType(FrameMaterialEnum))
            Dim group = Colors.GetColorsForFrame(material)
            ' Assert.Same checks reference identity, so GetColorsForFrame must hand back the
            ' shared colour instances, not copies.
            Assert.Same(defaults(material), group.DefaultColor)
            Assert.Contains(group.DefaultColor, group.StandardColors)
            Assert.NotEmpty(group.AdditionalColors)
            ' Additional colours must not repeat any standard colour, and each one must come from
            ' the RAL classic list.
            Assert.Empty(group.AdditionalColors.Intersect(group.StandardColors))
            Assert.All(group.AdditionalColors, Sub(c) Assert.Contains(c, ral))
        Next
        ' For PVCu, the count of additional colours equals the length of the whole RAL list.
        Assert.Equal(ral.Count(), Colors.GetColorsForFrame(FrameMaterialEnum.PVCu).AdditionalColors.Count())

        ' This input is longer than the six-digit form and is still expected to resolve to the
        ' Aluminium default's RAL name.
        Assert.Equal("RAL 7016: Anthracite Grey", FrameDef.HexColorToName(FrameMaterialEnum.Aluminium, "#FF4B5054"))
        ' PVCu resolves its own named colours, here from a lower-case input, and also RAL names,
        ' since its additional colours are RAL colours.
        Assert.Equal("Rosewood", FrameDef.HexColorToName(FrameMaterialEnum.PVCu, "#65000b"))
        Assert.Equal("RAL 3000: Flame Red", FrameDef.HexColorToName(FrameMaterialEnum.PVCu, "#AA413D"))
        ' A hex value with no match in the material's palette comes back unchanged. An empty input
        ' gives Nothing.
        Assert.Equal("#123456", FrameDef.HexColorToName(FrameMaterialEnum.Hardwood, "#123456"))
        Assert.Null(FrameDef.HexColorToName(FrameMaterialEnum.PVCu, ""))
    End Sub

    <Fact>
    Public Sub G10_BrickSizing_HeightsLengthsAndCounts()
        ' Each condition is paired with the offset that shifts every expected size: +10, 0 and
        ' -10. Three courses measure 225 + joint, so a course is 75; two bricks measure 450 +
        ' joint, so a brick is 225.
        Dim cases = {
            (BrickSizingCondition.BrickPlus2Joints, 10.0),
            (BrickSizingCondition.BricksPlus1Joint, 0.0),
            (BrickSizingCondition.BrickWithNoJoint, -10.0)}
        For Each c In cases
            Dim cond = c.Item1, joint = c.Item2
            Assert.Equal(225 + joint, BrickSizing.GetHeight(cond, 3))
            Assert.Equal(3, BrickSizing.GetLargestBrickCountForHeight(cond, 225 + joint))
            ' 299 + joint is one unit short of four courses (300 + joint), so the largest count
            ' that fits is still 3.
            Assert.Equal(3, BrickSizing.GetLargestBrickCountForHeight(cond, 299 + joint))
            ' 151 + joint is just over two courses (150 + joint), so at least 3 are needed. 226 +
            ' joint is one over three courses, so it needs 4.
            Assert.Equal(3, BrickSizing.GetSmallestBrickCountForHeight(cond, 151 + joint))
            Assert.Equal(4, BrickSizing.GetSmallestBrickCountForHeight(cond, 226 + joint))

            Assert.Equal(450 + joint, BrickSizing.GetLength(cond, 2))
            ' The True flag adds a half brick: 450 + 112.5 = 562.5, plus the joint.
            Assert.Equal(562.5 + joint, BrickSizing.GetLength(cond, 2, True))
            Dim largest = BrickSizing.GetLargestBrickCountForLength(cond, 600 + joint)
            Assert.Equal("2 bricks", largest.ToString())
            ' For 600 + joint, three bricks (675) do not fit but 2½ (562.5) do. With halves
            ' allowed, the largest count rises from 2 to 2½.
            Assert.Equal("2½ bricks", BrickSizing.GetLargestBrickCountForLength(cond, 600 + joint, True).ToString())
            ' 500 + joint is more than two bricks (450), so the smallest whole count is 3, or 2½
            ' (562.5) when halves are allowed. A single brick is written in the singular.
            Assert.Equal("3 bricks", BrickSizing.GetSmallestBrickCountForLength(cond, 500 + joint).ToString())
            Assert.Equal("2½ bricks", BrickSizing.GetSmallestBrickCountForLength(cond, 500 + joint, True).ToString())
            Assert.Equal("1 brick", BrickSizing.GetSmallestBrickCountForLength(cond, 200 + joint).ToString())
        Next
        ' 100 is less than one brick for BricksPlus1Joint, and that is expected to throw rather
        ' than return zero.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() BrickSizing.GetLargestBrickCountForLength(BrickSizingCondition.BricksPlus1Joint, 100))
    End Sub

End Class
