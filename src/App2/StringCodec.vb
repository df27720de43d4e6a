' Groups shared helpers for strings and byte arrays: escaping and percent-style encoding of text,
' bit-packing bytes into characters of a shared alphabet and back, hex conversion, delimiter
' splitting, and small array copies and comparisons. Most loop bounds, offsets, masks and boolean
' results are read at run time from EmbeddedResourceReader.ReadInt32 and ResourceStrings.GetString
' rather than written as literals, so the exact behaviour depends on those stored values. The
' Shared fields are filled when the class is first used and are read by the filtering, decoding
' and encoding methods. Delimiter splitting runs in two steps: FindDelimiterPositions records the
' matches, and SliceByPositions cuts the text at them.
Imports System.Text

Namespace App2
Friend NotInheritable Class StringCodec
    Friend Const ExceptionPrefix As String = "##exception:"

    Friend Const ZChar As Char = "Z"c

    Friend Const ZString As String = "Z"

    Friend Const BacktickChar As Char = "`"c

    Friend Const TildeChar As Char = "~"c
    Friend Const BangString As String = "!"
    Friend Const TildeBangString As String = "~!"
    ''' <summary>
    ''' Read only by FilterAllowedChars: a character is kept only if it appears somewhere in this
    ''' string.
    ''' </summary>
    Friend Shared ReadOnly AllowedChars As String = ResourceStrings.GetString(26732)
    ''' <summary>
    ''' The character table shared by DecodeBase32 (character to value) and EncodeSixBit (value to
    ''' character). It is a mutable Shared field, so reassigning it changes both methods for every
    ''' caller in the process.
    ''' </summary>
    Friend Shared Alphabet As String = ResourceStrings.GetString(26864)
    ''' <summary>
    ''' SpecialCharA and SpecialCharB form the replacement pair used by NormalizeSpecialChars and
    ''' RestoreSpecialChars.
    ''' </summary>
    Friend Shared SpecialCharA As String = ResourceStrings.GetString(26929)
    Friend Shared SpecialCharB As String = ResourceStrings.GetString(26932)

    Public Sub New()
    End Sub

    Friend Shared Sub SplitAtChar(
        ByVal text As String,
        ByVal separator As Char,
        <System.Runtime.InteropServices.Out()> ByRef head As String,
        <System.Runtime.InteropServices.Out()> ByRef tail As String,
        ByVal kind As StateKind)
        ' kind sets the result when no separator is found: zero puts the whole text in head and
        ' leaves tail Nothing, and any other value does the reverse.
        If kind = 0 Then
            head = text
            tail = Nothing
        Else
            head = Nothing
            tail = text
        End If
        ' A null text returns here with both outputs already set by the branch above.
        If text Is Nothing Then Return
        Dim position As Integer = text.IndexOf(separator)
        ' A split happens only when the separator's index reaches the stored threshold. The
        ' separator itself goes into neither part: head ends just before it, and tail starts after
        ' it plus a stored offset.
        If position >= EmbeddedResourceReader.ReadInt32(23152) Then
            head = text.Substring(EmbeddedResourceReader.ReadInt32(23156), position)
            tail = text.Substring(position + EmbeddedResourceReader.ReadInt32(23160))
        End If
    End Sub

    ''' <summary>
    ''' The name must match the manifest resource name exactly. If it is not found, the stream is
    ''' Nothing and the Bitmap constructor throws. The stream is left open, because the bitmap
    ''' reads from it for as long as it lives.
    ''' </summary>
    Friend Shared Function LoadEmbeddedBitmap(ByVal resourceName As String) As System.Drawing.Bitmap
        ' GetManifestResourceStream looks the name up in this assembly only, not in satellite or
        ' other loaded assemblies.
        Dim stream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
        Return New System.Drawing.Bitmap(stream)
    End Function

    Friend Shared Function EscapeText(ByVal text As String) As String
        ' The capacity starts from the input length plus a stored margin. Escapes can make the
        ' output longer, and the builder then grows by itself.
        Dim builder As New StringBuilder(text.Length + EmbeddedResourceReader.ReadInt32(23164))
        ' The output is wrapped in a stored opening string here and a stored closing string after
        ' the loop.
        builder.Append(ResourceStrings.GetString(26623))
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23168)
        While index < text.Length
            Dim current As Char = text.Chars(index)
            ' Two stored character codes are replaced by fixed resource strings and are not passed
            ' through InstanceHolder0644.
            If AscW(current) = EmbeddedResourceReader.ReadInt32(23172) Then
                builder.Append(ResourceStrings.GetString(26626))
            ElseIf AscW(current) = EmbeddedResourceReader.ReadInt32(23176) Then
                builder.Append(ResourceStrings.GetString(20286))
            ElseIf AscW(current) = EmbeddedResourceReader.ReadInt32(23180) Then
                If index < text.Length - EmbeddedResourceReader.ReadInt32(23184) Then
                    ' This moves index onto the escaped character. The shared increment at the end
                    ' of the loop then steps past it, so the character is not processed a second
                    ' time.
                    index += EmbeddedResourceReader.ReadInt32(23188)
                    current = text.Chars(index)
                    builder.Append(InstanceHolder0644.Invoke(current.ToString()))
                End If
            Else
                current = text.Chars(index)
                builder.Append(InstanceHolder0644.Invoke(current.ToString()))
            End If
            index += EmbeddedResourceReader.ReadInt32(23192)
        End While
        builder.Append(ResourceStrings.GetString(26631))
        Return builder.ToString()
    End Function

    Friend Shared Function IsNullOrEmpty(ByVal text As String) As Boolean
        If text IsNot Nothing Then
            ' The empty check compares with a stored length, and the null case returns a stored
            ' flag instead of a literal True.
            Return text.Length = EmbeddedResourceReader.ReadInt32(23196)
        Else
            Return EmbeddedResourceReader.ReadInt32(23200) <> 0
        End If
    End Function

    ''' <summary>
    ''' Makes a carbon copy of a byte array
    ''' </summary>
    ''' <param name="source">byte array to copy</param>
    ''' <returns>copied array or NULL if null was passed</returns>
    Friend Shared Function CloneBytes(ByVal source As Byte()) As Byte()
        If source Is Nothing Then Return Nothing

        Dim copy As Byte() = New Byte(source.Length - 1) {}
        ' The copy starts at a stored destination offset, and the array is sized exactly
        ' source.Length.
        source.CopyTo(copy, EmbeddedResourceReader.ReadInt32(23204))
        Return copy
    End Function

    Friend Shared Function IsAllZero(ByVal data As Byte()) As Boolean
        ' Each exit's result comes from its own stored value: null input, the first non-zero byte
        ' found, and a loop that ends without finding one.
        If data Is Nothing Then Return EmbeddedResourceReader.ReadInt32(23208) <> 0
        For Each value As Byte In data
            If value <> 0 Then Return EmbeddedResourceReader.ReadInt32(23216) <> 0
        Next
        Return EmbeddedResourceReader.ReadInt32(23224) <> 0
    End Function

    ''' <summary>
    ''' Creates a trimmed down copy of a byte array (where trailing zeros are removed).
    ''' </summary>
    ''' <param name="source">a byte array to be trimmed</param>
    ''' <returns>a trimmed byte array</returns>
    Friend Shared Function TrimTrailingZeros(ByVal source As Byte()) As Byte()
        If source Is Nothing Then Return Nothing
        ' Scans backwards from near the end for the last non-zero byte. The loop stops at the
        ' stored lower bound, so an all-zero array leaves last at the value checked next.
        Dim last As Integer = source.Length - EmbeddedResourceReader.ReadInt32(23228)
        While last >= EmbeddedResourceReader.ReadInt32(23236)
            If source(last) <> 0 Then
                Exit While
            End If
            last -= EmbeddedResourceReader.ReadInt32(23232)
        End While
        ' When nothing but zeros was found, the result is Nothing rather than an empty array, so
        ' callers must check for null.
        If last = EmbeddedResourceReader.ReadInt32(23240) Then
            Return Nothing
        End If
        ' The copy keeps every byte up to and including the last non-zero one. Zeros inside the
        ' array are not touched, only the trailing run.
        Dim trimmed As Byte() = New Byte(last + EmbeddedResourceReader.ReadInt32(23244) - 1) {}
        For index As Integer = EmbeddedResourceReader.ReadInt32(23248) To trimmed.Length - 1 Step EmbeddedResourceReader.ReadInt32(23252)
            trimmed(index) = source(index)
        Next
        Return trimmed
    End Function

    Friend Shared Function ReadLittleEndianEnum(ByVal data As Byte()) As OptionFlags2
        Dim value As UInteger = CUInt(EmbeddedResourceReader.ReadInt32(23256))
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23260)
        ' Reads at most a stored number of bytes and stops early on shorter data. Bytes that are
        ' missing leave their bits zero. data must not be Nothing, because data.Length is read
        ' without a check.
        While index < EmbeddedResourceReader.ReadInt32(23276) AndAlso index < data.Length
            value = value _
                Or (CUInt(data(index)) << (EmbeddedResourceReader.ReadInt32(23264) * index And EmbeddedResourceReader.ReadInt32(23268)))
            index += EmbeddedResourceReader.ReadInt32(23272)
        End While
        ' Only the bits in the stored mask survive. The value then goes through CInt into
        ' OptionFlags2, so any flag outside the mask is dropped.
        value = value And CUInt(EmbeddedResourceReader.ReadInt32(23280))
        Return CType(CInt(value), OptionFlags2)
    End Function

    ''' <summary>
    ''' Does a shell execute on an os object (file, web site etc.)
    ''' </summary>
    ''' <param name="target">object to shell to</param>
    Friend Shared Sub StartProcess(ByVal target As String)
        Dim ps As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(target, String.Empty)
        ' Verb "open" only takes effect when UseShellExecute is true. Both that flag and the
        ' window style come from stored values.
        ps.UseShellExecute = EmbeddedResourceReader.ReadInt32(23284) <> 0
        ps.Verb = "open"
        ps.WindowStyle = CType(EmbeddedResourceReader.ReadInt32(23288), System.Diagnostics.ProcessWindowStyle)
        System.Diagnostics.Process.Start(ps)
    End Sub

    Friend Shared Function IsNullOrEmpty(ByVal items As System.Array) As Boolean
        If items IsNot Nothing Then
            ' Works like the String overload: the length is compared with a stored value, and null
            ' returns a stored flag.
            Return items.Length = EmbeddedResourceReader.ReadInt32(23292)
        Else
            Return EmbeddedResourceReader.ReadInt32(23296) <> 0
        End If
    End Function

    Friend Shared Function ToGuidString(ByVal text As String) As String
        ' Calls the two-argument overload with a stored default for transformBytes.
        Return ToGuidString(text, EmbeddedResourceReader.ReadInt32(23300) <> 0)
    End Function

    Friend Shared Function ToGuidString(ByVal text As String, ByVal transformBytes As Boolean) As String
        Dim id As New Guid()
        Dim bytes As Byte()
        Dim result As String
        Try
            If text Is Nothing Then
                Return String.Empty
            End If
            ' The text is turned into bytes by ByteShifter with a stored key value before any Guid
            ' is built.
            bytes = ByteShifter.c52520e3579cde1e42a25a823e062c5e4(text, CUInt(EmbeddedResourceReader.ReadInt32(23304)))
            If IsNullOrEmpty(bytes) Then
                ' An empty result gives Nothing, while a null input or any exception gives
                ' String.Empty. Callers see two different kinds of "no value".
                Return Nothing
            End If
            If transformBytes Then
                ' The transform works on the bytes array in place, and its return value is
                ' ignored.
                InstanceHolder1305.Invoke(bytes)
            End If
            ' The Guid constructor needs exactly 16 bytes. Any other length throws, and the Catch
            ' below turns that into String.Empty.
            id = New Guid(bytes)
            ' The "N" format gives 32 lowercase hex digits with no hyphens.
            result = id.ToString("N")
            Dim marker As String = ResourceStrings.GetString(26646)
            Dim offset As Integer = bytes(EmbeddedResourceReader.ReadInt32(23308)) Mod EmbeddedResourceReader.ReadInt32(23312)
            ' Each place where the marker string occurs gets a number in front of it: one byte of
            ' the Guid input modulo a stored divisor. The marker is kept after the number.
            result = result.Replace(marker, String.Concat(offset.ToString(), ResourceStrings.GetString(26646)))
            Return result
        Catch
            Return String.Empty
        End Try
    End Function

    Friend Shared Function JoinEscaped(ByVal names As String(), ByVal values As String()) As String
        Dim result As String = String.Empty
        Dim builder As New StringBuilder()
        Try
            ' names decides how many pairs are read. If values is shorter, values(index) throws,
            ' and the whole result becomes String.Empty instead of a partial string.
            For index As Integer = EmbeddedResourceReader.ReadInt32(23316) To names.Length - 1 Step EmbeddedResourceReader.ReadInt32(23324)
                If Not IsNullOrEmpty(names(index)) Then
                    ' The pair separator goes in only once the builder holds text beyond the
                    ' stored length, so it falls between pairs and never at the start.
                    If builder.Length > EmbeddedResourceReader.ReadInt32(23320) Then
                        builder.Append(ResourceStrings.GetString(26649))
                    End If
                    builder.Append(names(index))
                    builder.Append(ResourceStrings.GetString(26652))
                    ' Only the value is encoded. The name is appended as it is, so names must
                    ' already be in their final form.
                    builder.Append(EncodeText(values(index)))
                End If
            Next index
            result = builder.ToString()
        Catch
            result = String.Empty
        End Try
        Return result
    End Function

    Friend Shared Function AppendSegment(ByVal path As String, ByVal segment As String) As String
        Dim result As String = path
        ' The separator is added only when path does not already end with it, so joining never
        ' doubles it. path must not be Nothing, because EndsWith is called on it directly.
        If result.EndsWith(ResourceStrings.GetString(26655)) Then
            result = String.Concat(result, segment)
        Else
            result = String.Concat(result, ResourceStrings.GetString(26655), segment)
        End If
        Return result
    End Function

    Friend Shared Function FilterAllowedChars(ByVal text As String) As String
        ' Null and empty input come back unchanged, as the same reference.
        If text Is Nothing OrElse text.Length = 0 Then Return text

        Dim builder As New StringBuilder(text.Length)
        For Each current As Char In text
            ' IndexOf returns -1 for characters not found. The result is compared with a stored
            ' sentinel to decide whether the character is kept.
            If AllowedChars.IndexOf(current) <> EmbeddedResourceReader.ReadInt32(23332) Then
                builder.Append(current)
            End If
        Next
        Return builder.ToString()
    End Function

    Friend Shared Function DecodeBase32(ByVal text As String) As Byte()
        If text Is Nothing OrElse text.Length = 0 Then Return Nothing
        Dim buffer As UInteger
        Dim bitCount As Integer
        Dim output As Byte()
        Dim outIndex As Integer
        Dim value As Integer
        Try
            ' Every "%" and "\" is removed before decoding, so these characters are skipped
            ' instead of being rejected by the alphabet check.
            text = text.Replace("%", String.Empty)
            text = text.Replace("\", String.Empty)

            buffer = CUInt(EmbeddedResourceReader.ReadInt32(23340))
            bitCount = EmbeddedResourceReader.ReadInt32(23344)
            ' The output size is the character count times one stored factor, integer-divided by
            ' another. Bits left over at the end that do not fill a whole byte are discarded.
            output = New Byte(text.Length * EmbeddedResourceReader.ReadInt32(23348) \ EmbeddedResourceReader.ReadInt32(23352) - 1) {}
            outIndex = EmbeddedResourceReader.ReadInt32(23356)
            For Each current As Char In text
                value = Alphabet.IndexOf(current)
                ' A character missing from Alphabet throws. The empty Catch below swallows the
                ' exception, so the caller gets Nothing, the same result as empty input.
                If value = EmbeddedResourceReader.ReadInt32(23364) Then
                    Throw New FormatException("Invalid character in Base64 string.")
                End If
                ' Each character's alphabet index goes into the buffer above the bits already
                ' waiting, and the pending bit count grows by a stored amount.
                buffer = buffer Or CUInt(value << (bitCount And EmbeddedResourceReader.ReadInt32(23368)))
                bitCount += EmbeddedResourceReader.ReadInt32(23372)
                ' Once enough bits are waiting, the lowest byte's worth is written out and shifted
                ' away. The rest stays in the buffer for the next character.
                If bitCount >= EmbeddedResourceReader.ReadInt32(23376) Then
                    bitCount -= EmbeddedResourceReader.ReadInt32(23380)
                    Dim position As Integer = outIndex
                    outIndex = position + EmbeddedResourceReader.ReadInt32(23384)
                    output(position) = CByte(buffer And CUInt(EmbeddedResourceReader.ReadInt32(23388)))
                    buffer = buffer >> EmbeddedResourceReader.ReadInt32(23392)
                End If
            Next
            Return output
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Inverts all bytes in the array
    ''' </summary>
    ''' <param name="data">byte array</param>
    Friend Shared Sub InvertBytes(ByVal data As Byte())
        ' Not on a Byte flips all eight bits, and the array is changed in place. Running it twice
        ' restores the original data.
        For index As Integer = EmbeddedResourceReader.ReadInt32(23400) To data.Length - 1 Step EmbeddedResourceReader.ReadInt32(23404)
            data(index) = CByte((Not data(index)))
        Next
    End Sub

    <System.Runtime.InteropServices.ComVisible(False)>
    Friend Shared Function SplitByDelimiters(ByVal text As String, ByVal delimiters As String()) As String()
        ' With no delimiters, the call falls back to String.Split with a null separator array,
        ' which splits on white space. text must not be Nothing.
        If delimiters Is Nothing OrElse delimiters.Length = 0 Then Return text.Split(CType(Nothing, Char()))
        ' The arrays are sized text.Length because each match uses at least one character, so
        ' there can never be more matches than characters.
        Dim positions As Integer() = New Integer(text.Length - 1) {}
        Dim lengths As Integer() = New Integer(text.Length - 1) {}
        Dim count As Integer = FindDelimiterPositions(text, delimiters, positions, lengths)
        If count = 0 Then
            ' With no match, the result is an array of stored size whose first slot holds the
            ' whole text.
            Dim parts As String() = New String(EmbeddedResourceReader.ReadInt32(23408) - 1) {}
            parts(EmbeddedResourceReader.ReadInt32(23412)) = text
            Return parts
        End If
        ' The part limit passed on is a stored value, and SliceByPositions lowers it by a stored
        ' amount before use.
        Return SliceByPositions(text, positions, lengths, count, EmbeddedResourceReader.ReadInt32(23416))
    End Function

    ''' <summary>
    ''' This searches for the instr of an array of strings in another string
    ''' returning the array of occurance start points and the lengths of the matches.
    ''' </summary>
    ''' <param name="text">The string to search in</param>
    ''' <param name="delimiters">
    ''' Values to look for as first match passed from start
    ''' </param>
    ''' <param name="positions">
    ''' arrays returning the positions in which match values were found
    ''' </param>
    ''' <param name="lengths">
    ''' Array containing the lengths of the found match characters in the text.
    ''' </param>
    ''' <returns>number of items found</returns>
    Friend Shared Function FindDelimiterPositions(ByVal text As String, ByVal delimiters As String(), ByRef positions As Integer(), ByRef lengths As Integer()) As Integer
        Dim found As Integer = EmbeddedResourceReader.ReadInt32(23420)
        ' The number of recorded matches is capped by the size of the positions array the caller
        ' passes, so positions and lengths must be at least that large.
        Dim capacity As Integer = positions.Length
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23424) ' source read/write
        While index < text.Length AndAlso found < capacity
            ' The delimiters are tried in array order, and the first match wins (Exit For). Put
            ' longer delimiters before their own prefixes if the longer one should take priority.
            For i As Integer = EmbeddedResourceReader.ReadInt32(23428) To delimiters.Length - 1 Step EmbeddedResourceReader.ReadInt32(23452)
                Dim delimiter As String = delimiters(i)
                If Not IsNullOrEmpty(delimiter) Then
                    Dim delimiterLength As Integer = delimiter.Length
                    ' The quick check compares one character, picked by a stored index, and makes
                    ' sure the delimiter fits in the rest of the text before any full comparison.
                    If text.Chars(index) = delimiter.Chars(EmbeddedResourceReader.ReadInt32(23432)) AndAlso delimiterLength <= text.Length - index Then
                        If delimiterLength <> EmbeddedResourceReader.ReadInt32(23436) Then
                            ' Delimiters whose length differs from the stored length go through a
                            ' full comparison in InstanceHolder382, and a non-zero result rejects
                            ' the match. Delimiters of the stored length are accepted on the quick
                            ' check alone.
                            If InstanceHolder382.Invoke(text, index, delimiter, EmbeddedResourceReader.ReadInt32(23440), delimiterLength) <> 0 Then Continue For
                        End If
                        positions(found) = index
                        lengths(found) = delimiterLength
                        found += EmbeddedResourceReader.ReadInt32(23444)
                        ' After a match, index jumps forward by the delimiter's length less a
                        ' stored adjustment. Together with the increment below, this stops matches
                        ' from overlapping.
                        index += delimiterLength - EmbeddedResourceReader.ReadInt32(23448)
                        Exit For
                    End If
                End If
            Next i
            index += EmbeddedResourceReader.ReadInt32(23456)
        End While
        Return found
    End Function

    ''' <summary>
    ''' Cuts a string into the parts between the occurance points found by
    ''' <see cref="FindDelimiterPositions"/>.
    ''' </summary>
    ''' <param name="text">The string to cut</param>
    ''' <param name="positions">array of integers holding indexes returned
    ''' from the Instr index array method</param>
    ''' <param name="lengths">array of integers holding the length of
    ''' returned Instr array entries. If null length of 1 is assumed for each entry (ie. a single string)</param>
    Friend Shared Function SliceByPositions(ByVal text As String, ByVal positions As Integer(), ByVal lengths As Integer(), ByVal count As Integer, ByVal maxParts As Integer) As String()
        Dim lastPos As Integer = EmbeddedResourceReader.ReadInt32(23460)
        Dim outIndex As Integer = EmbeddedResourceReader.ReadInt32(23464)
        ' maxParts is lowered by a stored amount before the limit is taken. The limit is then the
        ' smaller of that value and count.
        maxParts -= EmbeddedResourceReader.ReadInt32(23468)
        Dim limit As Integer = If(count < maxParts, count, maxParts)
        ' One slot more than the limit (a stored extra) holds the text that follows the last
        ' delimiter.
        Dim parts As String() = New String(limit + EmbeddedResourceReader.ReadInt32(23472) - 1) {}
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23476)
        While index < limit AndAlso lastPos < text.Length
            Dim position As Integer = outIndex
            outIndex = position + EmbeddedResourceReader.ReadInt32(23480)
            ' Each part is the text between the end of the previous delimiter and the start of
            ' this one. Two delimiters next to each other give an empty part.
            parts(position) = text.Substring(lastPos, positions(index) - lastPos)
            ' Without a lengths array, each delimiter is taken to have a stored default length.
            lastPos = positions(index) + If(lengths Is Nothing, EmbeddedResourceReader.ReadInt32(23484), lengths(index))
            index += EmbeddedResourceReader.ReadInt32(23488)
        End While
        ' Text left over after the last used delimiter goes into the final slot whole, even if it
        ' holds more delimiters that were cut off by the limit.
        If lastPos < text.Length AndAlso limit >= EmbeddedResourceReader.ReadInt32(23492) Then ' indicates we hit the maximum len
            parts(outIndex) = text.Substring(lastPos)
            Return parts
        End If
        ' When the text ends exactly on a delimiter, the final slot gets String.Empty instead of
        ' staying Nothing.
        If outIndex = limit Then
            parts(outIndex) = String.Empty
        End If
        Return parts
    End Function

    ''' <summary>
    ''' Function to convert a byte array into a readable string
    ''' </summary>
    ''' <param name="data">byte array to convert to a string</param>
    Friend Shared Function EncodeSixBit(ByVal data As Byte()) As String
        If data Is Nothing OrElse data.Length = 0 Then Return String.Empty

        Dim result As String = String.Empty
        Dim low As UInteger = CUInt(EmbeddedResourceReader.ReadInt32(23496))
        Dim high As UInteger = CUInt(EmbeddedResourceReader.ReadInt32(23500))
        Dim value As UInteger = CUInt(EmbeddedResourceReader.ReadInt32(23504))
        ' shift tracks the bit position inside the current byte. Each output character takes a
        ' group of bits that may run into the next byte.
        Dim shift As Integer = EmbeddedResourceReader.ReadInt32(23508)
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23512)
        While index < data.Length
            low = data(index)
            ' low holds the bits of the current byte from the shift position on, masked to a
            ' stored width.
            low = low >> (shift And EmbeddedResourceReader.ReadInt32(23516))
            low = low And CUInt(EmbeddedResourceReader.ReadInt32(23520))
            high = CUInt(EmbeddedResourceReader.ReadInt32(23524))
            ' When the group goes past the end of the current byte, the missing bits come from the
            ' next byte. After the last byte, a stored fill value is used instead.
            If shift - EmbeddedResourceReader.ReadInt32(23528) > EmbeddedResourceReader.ReadInt32(23532) Then
                high = CUInt(If(index = data.Length - EmbeddedResourceReader.ReadInt32(23536), EmbeddedResourceReader.ReadInt32(23544),
                    data(index + EmbeddedResourceReader.ReadInt32(23540))))
                high = high _
                    And CUInt((EmbeddedResourceReader.ReadInt32(23548) << (shift - EmbeddedResourceReader.ReadInt32(23552) And EmbeddedResourceReader.ReadInt32(23556))) - EmbeddedResourceReader.ReadInt32(23560))
                high = high << (EmbeddedResourceReader.ReadInt32(23564) - shift And EmbeddedResourceReader.ReadInt32(23568))
            End If
            value = low + high
            ' low plus high gives an index into Alphabet, the same table DecodeBase32 reads. Each
            ' step appends a new string, so the cost grows with the square of the input length.
            result = String.Concat(result, Alphabet.Chars(CInt(value)))
            shift += EmbeddedResourceReader.ReadInt32(23572)
            ' index moves to the next byte only when shift passes a stored limit, and shift is
            ' lowered by a stored amount so that it carries into the next byte.
            If shift >= EmbeddedResourceReader.ReadInt32(23576) Then
                index += EmbeddedResourceReader.ReadInt32(23580)
                shift -= EmbeddedResourceReader.ReadInt32(23584)
            End If
        End While
        Return result
    End Function

    Friend Shared Function EncodeText(ByVal text As String) As String
        If text Is Nothing Then Return Nothing
        ' The default encoding comes from InstanceHolder0802.
        Return EncodeText(text, InstanceHolder0802.InvokeStatic())
    End Function

    Friend Shared Function EncodeText(ByVal text As String, ByVal textEncoding As Encoding) As String
        If text Is Nothing Then Return Nothing
        Dim bytes As Byte() = GetEncodedBytes(text, textEncoding)
        ' The escaped bytes are turned back into a string with the encoding from
        ' InstanceHolder068, which may differ from the encoding used to produce them.
        Return InstanceHolder068.InvokeStatic().GetString(bytes, EmbeddedResourceReader.ReadInt32(23588), bytes.Length)
    End Function

    Friend Shared Function GetEncodedBytes(ByVal text As String, ByVal textEncoding As Encoding) As Byte()
        If text Is Nothing Then Return Nothing
        Dim bytes As Byte() = textEncoding.GetBytes(text)
        ' The alwaysCreate flag passed in is a stored value.
        Return EncodeBytes(bytes, EmbeddedResourceReader.ReadInt32(23592), bytes.Length, EmbeddedResourceReader.ReadInt32(23596) <> 0)
    End Function

    Private Shared Function EncodeBytes(ByVal bytes As Byte(), ByVal offset As Integer, ByVal count As Integer, ByVal alwaysCreate As Boolean) As Byte()
        Dim spaceCount As Integer = EmbeddedResourceReader.ReadInt32(23600)
        Dim unsafeCount As Integer = EmbeddedResourceReader.ReadInt32(23604)
        Dim current As Char
        ' The first pass only counts characters to find the output size. Each byte is read as a
        ' character on its own, so bytes of a multi-byte sequence are checked one at a time.
        For index As Integer = EmbeddedResourceReader.ReadInt32(23608) To count - 1 Step EmbeddedResourceReader.ReadInt32(23624)
            current = ChrW(bytes(offset + index))
            If AscW(current) = EmbeddedResourceReader.ReadInt32(23612) Then
                spaceCount += EmbeddedResourceReader.ReadInt32(23616)
            ElseIf Not IsUnreservedChar(current) Then
                unsafeCount += EmbeddedResourceReader.ReadInt32(23620)
            End If
        Next
        ' When nothing needs encoding and alwaysCreate is off, the input array itself is returned,
        ' so changes by the caller also reach the source bytes.
        If Not alwaysCreate AndAlso spaceCount = 0 AndAlso unsafeCount = 0 Then
            Return bytes
        End If
        ' Each unsafe byte adds a stored number of extra bytes. Characters with the stored space
        ' code are counted apart and keep their size.
        Dim encoded As Byte() = New Byte(count + unsafeCount * EmbeddedResourceReader.ReadInt32(23628) - 1) {}
        Dim outIndex As Integer = EmbeddedResourceReader.ReadInt32(23632)
        For index As Integer = EmbeddedResourceReader.ReadInt32(23636) To count - 1 Step EmbeddedResourceReader.ReadInt32(23684)
            Dim value As Byte = bytes(offset + index)
            Dim ch As Char = ChrW(value)
            If IsUnreservedChar(ch) Then
                encoded(outIndex) = value
                outIndex += EmbeddedResourceReader.ReadInt32(23640)
            ElseIf AscW(ch) = EmbeddedResourceReader.ReadInt32(23644) Then
                ' The stored space code is replaced by a single stored byte, so the length does
                ' not change.
                encoded(outIndex) = CByte(EmbeddedResourceReader.ReadInt32(23652))
                outIndex += EmbeddedResourceReader.ReadInt32(23648)
            Else
                ' Any other unsafe byte becomes three bytes: a stored marker byte, then the hex
                ' digit of the high nibble, then the hex digit of the low nibble.
                encoded(outIndex) = CByte(EmbeddedResourceReader.ReadInt32(23660))
                outIndex += EmbeddedResourceReader.ReadInt32(23656)
                encoded(outIndex) = CByte(AscW(NibbleToHexChar((CInt(value) >> EmbeddedResourceReader.ReadInt32(23668)) And EmbeddedResourceReader.ReadInt32(23672))))
                outIndex += EmbeddedResourceReader.ReadInt32(23664)
                encoded(outIndex) = CByte(AscW(NibbleToHexChar(CInt(value) And EmbeddedResourceReader.ReadInt32(23680))))
                outIndex += EmbeddedResourceReader.ReadInt32(23676)
            End If
        Next
        Return encoded
    End Function

    Friend Shared Function NibbleToHexChar(ByVal value As Integer) As Char
        ' Values up to a stored limit are shifted into one character range, and larger values into
        ' a second range. The caller masks its input to a single nibble first.
        If value <= EmbeddedResourceReader.ReadInt32(23688) Then
            Return ChrW(value + EmbeddedResourceReader.ReadInt32(23692))
        End If
        Return ChrW(value - EmbeddedResourceReader.ReadInt32(23696) + EmbeddedResourceReader.ReadInt32(23700))
    End Function

    Friend Shared Function IsUnreservedChar(ByVal ch As Char) As Boolean
        Dim code As Integer = AscW(ch)
        ' The first test checks three stored code ranges, and any match is accepted at once.
        If code >= EmbeddedResourceReader.ReadInt32(23704) AndAlso code <= EmbeddedResourceReader.ReadInt32(23708) OrElse
            (code >= EmbeddedResourceReader.ReadInt32(23712) AndAlso code <= EmbeddedResourceReader.ReadInt32(23716) OrElse
             code >= EmbeddedResourceReader.ReadInt32(23720) AndAlso code <= EmbeddedResourceReader.ReadInt32(23724)) Then
            Return EmbeddedResourceReader.ReadInt32(23728) <> 0
        End If
        If code <> EmbeddedResourceReader.ReadInt32(23732) Then
            ' Codes just above a stored base are sorted by offset: offsets 0 to 3, 6 and 7 get one
            ' result, and 4 and 5 get the other.
            Select Case code - EmbeddedResourceReader.ReadInt32(23736)
                Case 0, 1, 2, 3, 6, 7
                    Return EmbeddedResourceReader.ReadInt32(23744) <> 0
                Case 4, 5
                    Return EmbeddedResourceReader.ReadInt32(23748) <> 0
            End Select
            ' Other codes get the second result, except one stored code that falls through to the
            ' final Return with the first result.
            If code <> EmbeddedResourceReader.ReadInt32(23740) Then
                Return EmbeddedResourceReader.ReadInt32(23748) <> 0
            End If
        End If
        Return EmbeddedResourceReader.ReadInt32(23744) <> 0
    End Function

    Friend Shared Function ToHexString(ByVal bytes As Byte()) As String
        If bytes IsNot Nothing Then
            Dim builder As New StringBuilder()
            For index As Integer = EmbeddedResourceReader.ReadInt32(23752) To bytes.Length - 1 Step EmbeddedResourceReader.ReadInt32(23756)
                ' Each byte is formatted with a stored format string, with no separator between
                ' bytes.
                builder.Append(bytes(index).ToString(ResourceStrings.GetString(26727)))
            Next
            Return builder.ToString()
        End If
        Return String.Empty
    End Function

    Friend Shared Function FromHexString(ByVal hex As String) As Byte()
        ' The length is integer-divided by a stored width, so a trailing partial group of
        ' characters is ignored. A null string throws.
        Dim bytes As Byte() = New Byte(hex.Length \ EmbeddedResourceReader.ReadInt32(23760) - 1) {}
        For index As Integer = EmbeddedResourceReader.ReadInt32(23764) To bytes.Length - 1 Step EmbeddedResourceReader.ReadInt32(23780)
            ' Each slice is parsed with stored NumberStyles. An invalid digit throws
            ' FormatException to the caller, and nothing here catches it.
            bytes(index) = Byte.Parse(hex.Substring(index * EmbeddedResourceReader.ReadInt32(23768), EmbeddedResourceReader.ReadInt32(23772)), CType(EmbeddedResourceReader.ReadInt32(23776), System.Globalization.NumberStyles))
        Next
        Return bytes
    End Function

    Friend Shared Function RangeEquals(ByVal first As Byte(), ByVal firstOffset As Integer, ByVal second As Byte(), ByVal secondOffset As Integer, ByVal count As Integer) As Boolean
        Try
            ' A count of zero or less skips the loop and returns the stored result meant for "all
            ' equal".
            For index As Integer = EmbeddedResourceReader.ReadInt32(23784) To count - 1 Step EmbeddedResourceReader.ReadInt32(23792)
                If first(firstOffset + index) <> second(secondOffset + index) Then Return EmbeddedResourceReader.ReadInt32(23788) <> 0
            Next index
            Return EmbeddedResourceReader.ReadInt32(23796) <> 0
        Catch
        End Try
        Return EmbeddedResourceReader.ReadInt32(23800) <> 0
    End Function

    ''' <summary>
    ''' Combines arrays into one
    ''' </summary>
    ''' <param name="arrays">
    ''' array of arrays to combine into a single array
    ''' </param>
    ''' <returns>a combined array</returns>
    Friend Shared Function ConcatArrays(ByVal arrays As Byte()()) As Byte()
        Dim total As Integer = EmbeddedResourceReader.ReadInt32(23804)

        ' Two passes: the first adds up the total length so that the result is allocated once. An
        ' element that is Nothing throws NullReferenceException.
        For Each part As Byte() In arrays
            total += part.Length
        Next

        Dim combined As Byte() = New Byte(total - 1) {}
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23816)

        For Each part As Byte() In arrays
            ' The parts are copied in order one after another, so the result keeps the order of
            ' the input.
            part.CopyTo(combined, index)
            index += part.Length
        Next

        Return combined
    End Function

    ''' <summary>
    ''' Returns a shortened array by taking every other byte.
    ''' byte[0],byte[1] ==> byte[0]
    ''' </summary>
    ''' <param name="data">array to condense</param>
    ''' <returns>condensed array</returns>
    Friend Shared Function TakeEverySecondByte(ByVal data As Byte()) As Byte()
        ' The result length is the input length integer-divided by a stored step. Each entry takes
        ' the byte at its index times a stored factor, so the last byte of an odd-length input is
        ' dropped.
        Dim result As Byte() = New Byte(data.Length \ EmbeddedResourceReader.ReadInt32(23828) - 1) {}
        For loc As Integer = EmbeddedResourceReader.ReadInt32(23832) To result.Length - 1 Step EmbeddedResourceReader.ReadInt32(23840)
            result(loc) = data(loc * EmbeddedResourceReader.ReadInt32(23836))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Inserts a separator after every chunk of the given length, optionally padding
    ''' the result so that the last chunk is complete.
    ''' </summary>
    ''' <param name="text">string to cut into chunks</param>
    Friend Shared Function ChunkWithSeparator(ByVal text As String, ByVal separator As String, ByVal chunkLength As Integer, ByVal pad As Boolean) As String
        Dim index As Integer = EmbeddedResourceReader.ReadInt32(23844)
        Dim result As String = String.Empty
        ' Every chunk, the short last one included, is followed by the separator. The trailing
        ' separator is removed below. Example: "ABCDEFG" with "-" and chunkLength 3 builds
        ' "ABC-DEF-G-", which becomes "ABC-DEF-G".
        While index < text.Length
            ' chunkLength must be positive: zero never moves index forward, and a negative value
            ' makes Substring throw.
            result = String.Concat(result, text.Substring(index, Math.Min(chunkLength, text.Length - index)), separator)
            index += chunkLength
        End While
        If result.EndsWith(separator) Then
            result = result.Substring(EmbeddedResourceReader.ReadInt32(23848), result.Length - separator.Length)
        End If
        If pad Then
            ' Padding is added only when the last chunk is incomplete. It appends chunkLength
            ' minus the remainder copies of a stored character, so the example above would gain 2.
            If text.Length Mod chunkLength > EmbeddedResourceReader.ReadInt32(23852) Then
                Dim padding As String = New String(ChrW(EmbeddedResourceReader.ReadInt32(23856)), chunkLength - text.Length Mod chunkLength)
                result = String.Concat(result, padding)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Splits an array into two parts at the given length
    ''' </summary>
    Friend Shared Sub SplitBytes(ByVal source As Byte(), <System.Runtime.InteropServices.Out()> ByRef head As Byte(), <System.Runtime.InteropServices.Out()> ByRef tail As Byte(), ByVal length As Integer)

        ' length must be between 0 and source.Length. head gets the first length bytes and tail
        ' the rest, and both are new arrays.
        head = New Byte(length - 1) {}
        Array.Copy(source, EmbeddedResourceReader.ReadInt32(23860), head, EmbeddedResourceReader.ReadInt32(23864), length)

        tail = New Byte(source.Length - length - 1) {}
        Array.Copy(source, length, tail, EmbeddedResourceReader.ReadInt32(23868), tail.Length)
    End Sub

    Friend Shared Function NormalizeSpecialChars(ByVal text As String) As String
        ' Returns the same string when SpecialCharA does not occur. Otherwise each occurrence is
        ' replaced by SpecialCharB.
        If text.IndexOf(SpecialCharA) <> EmbeddedResourceReader.ReadInt32(23872) Then
            Return text.Replace(SpecialCharA, SpecialCharB)
        End If
        Return text
    End Function

    Friend Shared Function RestoreSpecialChars(ByVal text As String) As String
        ' This reverses NormalizeSpecialChars. A SpecialCharB that was already in the original
        ' text is also turned into SpecialCharA, so the round trip matches the original only if
        ' that text contained no SpecialCharB.
        Return text.Replace(SpecialCharB, SpecialCharA)
    End Function


    ''' <summary>
    '''     Ones compliment's all array data from 0 to end of array
    ''' </summary>
    ''' <param name="data">array which you desire ones compliment of</param>
    Friend Shared Sub InvertBytesInPlace(ByVal data As Byte())
        ' Same in-place complement as InvertBytes: each byte is flipped, and data must not be
        ' Nothing.
        For index As Integer = EmbeddedResourceReader.ReadInt32(23876) To data.Length - 1 Step EmbeddedResourceReader.ReadInt32(23880)
            data(index) = CByte((Not data(index)))
        Next
    End Sub

End Class
End Namespace
