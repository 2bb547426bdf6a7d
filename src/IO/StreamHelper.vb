Imports System.IO.Compression
Imports System.Text

Namespace IO
	Public Class StreamHelper

		Public Const REPLACE_GUID_CHUNK_SIZE As Integer=10000

		Private Shared Function GetAdjustedGuidByteArray(ByVal guid As Guid) As Byte()
			'We have to write this byte array to the file exactly
			'like this including the byte-count values for the XML-array
			Dim guidBytes As Byte()=guid.ToByteArray
			' The result is 18 bytes: a marker byte, the first 8 GUID bytes, another marker, then
			' the last 8. The old and new arrays have the same length, so writing the new one in
			' place never shifts the rest of the stream. The bytes follow Guid.ToByteArray order,
			' not the order of the string form.
			Dim byteArray(17) As Byte
			'Write the value 0x09 as the byte count for
			'the first block of 8 bytes
			byteArray(0)=&H9

			'Write the first 8 bytes of the GUID
			For ixByte As Integer=1 To 8
				byteArray(ixByte)=guidBytes(ixByte - 1)
			Next

			byteArray(9)=&H11

			'Write the last 8 bytes of the GUID
			For ixByte As Integer=10 To 17
				byteArray(ixByte)=guidBytes(ixByte - 2)
			Next
			Return byteArray
		End Function

		''' <summary> Replaces all guids which are part of the given guidMappingTable with the guid of the corresponding Tuple 2.</summary>
		Public Shared Function ReplaceGUIDs(ByVal sourceText As String,
											ByVal guidMappingTable As List(Of Tuple(Of Guid, Guid))) As String
			' This is the length of the "D" string form, 32 hex digits plus 4 dashes, which is
			' what Guid.ToString returns.
			Const GUID_LENGTH As Integer=36

			Dim guidMappingTableStrings As New List(Of Tuple(Of String, String))
			For Each guidMapping In guidMappingTable
				' Guid.ToString gives lowercase text, so only lowercase GUIDs in sourceText are
				' matched; uppercase ones are copied unchanged.
				guidMappingTableStrings.Add(Tuple.Create(guidMapping.Item1.ToString(), guidMapping.Item2.ToString()))
			Next

			Dim resultBuilder As New StringBuilder(sourceText.Length)

			' ReSharper disable once UnusedVariable - can be used for debugging
			Dim replacementCount As Integer=0

			Dim windowStart As Integer=0
			Dim windowEnd As Integer=Math.Min(windowStart + GUID_LENGTH, sourceText.Length) - 1
			While windowStart<sourceText.Length
				' A source shorter than 36 characters, or the remaining tail, is copied as is. An
				' empty source returns an empty string.
				If windowEnd - windowStart < GUID_LENGTH - 1 Then
					' There's not enough characters left in the source string for a full GUID.
					' Copy over the remaining characters and exit the loop.
					resultBuilder.Append(sourceText.Substring(windowStart))
					Exit While
				End If

				' A potential guid is 8 characters long and followd by 3 dashes in quick succession, if the dashes have to be..
				' ..ignored in general this check can be removed.
				Dim iPotentialGuidHasDashes As Boolean=False
				' When dashes sit at offsets 8, 13 and 18, the hex scan is skipped and the window
				' goes straight to the table lookup.
				If (sourceText(windowStart + 8)="-"c AndAlso sourceText(windowStart +
														   13)="-"c AndAlso sourceText(windowStart + 18)="-"c) Then
					iPotentialGuidHasDashes=True
				End If

				If Not iPotentialGuidHasDashes Then

					' Check if window contains only hex chars
					For i As Integer=windowEnd To windowStart Step -1
						Dim currentChar As Integer=AscW(sourceText(i))
						' AndAlso binds tighter than OrElse, so this reads: below '0', between '9'
						' and 'a', or above 'f'. Uppercase hex letters therefore count as non-hex.
						' Code 45 is '-', which is let through.
						If currentChar < 48 OrElse currentChar > 57 AndAlso
						   currentChar < 97 OrElse currentChar > 102 Then
							If currentChar<>45 Then
								' Found a non-hex char.
								' Now we can just skip everything before and including that char.
								resultBuilder.Append(sourceText.Substring(windowStart, i - windowStart + 1))
								windowStart=i + 1
								windowEnd=windowStart + GUID_LENGTH - 1
								If windowEnd<sourceText.Length Then
									'Continue/Iterate here To Not run into a crash!
									Continue While
								Else
									windowEnd=sourceText.Length - 1
									Continue While
								End If

							End If
						End If
					Next
				End If

				' The source text that is in the WINDOW might or might not be one of the GUIDs contained in our replacement table
				' if it is, then we will find it e.g. "eeafd985-9922-4305-85ec-5c9cd919dc21" within guidMappingTableStrings
				' if we find it, then we will replace it with the value that we retrieved from the Tuple.Item2 of our table.
				Dim guidFound As Boolean=False
				For Each guidMappingTableString In guidMappingTableStrings
					' This is a linear search at each position, so the cost grows with text length
					' times table size. For duplicate keys, the first matching entry wins.
					If guidMappingTableString.Item1=sourceText.Substring(windowStart, GUID_LENGTH) Then
						resultBuilder.Append(guidMappingTableString.Item2)
						guidFound=True
						replacementCount+=1
						Exit For
					End If
				Next

				' A replaced GUID is skipped whole, so the inserted text is never scanned again
				' and chained mappings are not applied.
				If guidFound Then
					' Skip the window ahead
					windowStart+=GUID_LENGTH
				Else
					'The serach string was NOT a guid 
					' Nothing found yet. Add one character and slide the window
					resultBuilder.Append(sourceText.Substring(windowStart, 1))
					windowStart+=1
				End If
				windowEnd=windowStart + GUID_LENGTH - 1
				If windowEnd>=sourceText.Length Then
					windowEnd=sourceText.Length - 1
				End If
			End While

			Return resultBuilder.ToString()
		End Function

		Public Shared Sub ReplaceGUID(ByVal ms As System.IO.Stream,
									  ByVal guid As Guid,
									  ByVal newGuid As Guid)
			Dim oldGuidByteArray As Byte()=GetAdjustedGuidByteArray(guid)
			' Exits early for streams shorter than the 18-byte pattern.
			If oldGuidByteArray.Length>ms.Length Then
				'If the byte array of the address is larger than the file
				'then there is no way that we will find it in the file
				Return
			End If

			Dim newGuidByteArray As Byte()=GetAdjustedGuidByteArray(newGuid)

			ms.Position=0
			Dim position As Long=0
			Dim chunk As Byte()=New Byte(REPLACE_GUID_CHUNK_SIZE - 1) {}  'Array of bytes from 0 thru 9999

			' Each pass advances 9981 bytes (10000 - 18 - 1) while reading 10000, so chunks
			' overlap by 19 bytes. A pattern crossing a chunk end is therefore seen whole in the
			' next chunk.
			Dim advance As Integer=REPLACE_GUID_CHUNK_SIZE - oldGuidByteArray.Length - 1
			Dim streamRemainingLength As Long=ms.Length
			While position<ms.Length
				ms.Read(chunk, 0, REPLACE_GUID_CHUNK_SIZE)

				'The number of bytes to be searched
				Dim searchLength As Integer=chunk.Length
				If searchLength>streamRemainingLength Then
					searchLength=CType(streamRemainingLength, Integer)
				End If

				Dim ixOldAddress As Integer=0
				Dim startPosition As Long?=Nothing
				For ixChunkPosition As Integer=0 To searchLength - 1
					If chunk(ixChunkPosition)=oldGuidByteArray(ixOldAddress) Then
						If startPosition Is Nothing Then startPosition=position + ixChunkPosition
						ixOldAddress+=1
						If ixOldAddress=oldGuidByteArray.Length Then
							ixOldAddress=0
							ms.Position=startPosition.Value
							' Overwrites in place at the match start, so the stream must be
							' writable and seekable.
							ms.Write(newGuidByteArray, 0, newGuidByteArray.Length)
							startPosition=Nothing
						End If
					Else
						' A false start ends here, so this byte is tested again as a possible match start.
						If ixOldAddress>0 Then ixChunkPosition-=1
						startPosition=Nothing
						ixOldAddress=0
					End If
				Next

				position+=advance
				ms.Position=position
				streamRemainingLength-=advance
			End While
		End Sub

		'  Needs Reference to System.IO.Compression.
		Public Shared Function Decompress(ByVal compressedBytes As Byte(), ByVal capacity As Integer) As System.IO.MemoryStream
			Using inputStream As New System.IO.MemoryStream(compressedBytes)
				Using gzipStream As New GZipStream(inputStream, CompressionMode.Decompress)

					Dim outputStream As System.IO.MemoryStream
					' capacity is only a preallocation hint, used when it exceeds the compressed
					' size; the stream still grows as needed.
					If capacity>compressedBytes.Length Then
						outputStream=New System.IO.MemoryStream(capacity)
					Else
						outputStream=New System.IO.MemoryStream
					End If
					gzipStream.CopyTo(outputStream)
					gzipStream.Close()
					outputStream.Position=0
					' Returned at position 0 and owned by the caller; the input streams are
					' disposed here.
					Return outputStream
				End Using
			End Using
		End Function

		Public Shared Function Compress(ByVal data As Byte()) As Byte()
			Using compressedStream As New System.IO.MemoryStream
				Using compressionStream As New GZipStream(compressedStream, CompressionMode.Compress)
					compressionStream.Write(data, 0, data.Length)
					' Closing the GZipStream flushes the last block and the gzip footer; reading
					' before this gives a truncated result. Closing also closes compressedStream,
					' but MemoryStream.ToArray still works after that.
					compressionStream.Close()
					Return compressedStream.ToArray
				End Using
			End Using
		End Function

		Public Shared Function GetStreamAsByteArray(ByVal stream As System.IO.Stream) As Byte()
			stream.Position=0
			' CInt throws OverflowException for streams longer than Integer.MaxValue bytes.
			' Reading always starts at position 0, wherever the caller left the stream.
			Dim streamLength As Integer=CInt(stream.Length)
			Dim byteArray As Byte()=New Byte(streamLength - 1) {}
			stream.Read(byteArray, 0, streamLength)
			Return byteArray
		End Function

	End Class
End Namespace
