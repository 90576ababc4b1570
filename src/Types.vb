''' <summary>
''' UserGroupData keeps, for each group, lists of input, output, opto and relay indices and sorts
''' each list in place by case-insensitive display name, while XpointMap keeps a fixed set of source
''' slots per output and answers whether an input is already routed to an output. Init must run
''' before the lists are filled, and SortDlists runs after, since it reads each group's stored
''' counts and lists. Sorting looks names up through shared name arrays and SortR mapping arrays.
''' XpointMap.Init allocates fresh tables, Resize keeps existing ones, and IsSourceOn only reads
''' them.
''' </summary>
Public Structure UserGroupData
    Public group() As GroupData
    Public iCount As Integer

    Public Structure GroupData
        Public iInListCount As Integer
        Public iOutListCount As Integer
        Public iOptoListCount As Integer
        Public iRelayListCount As Integer
        Public iaInList() As Integer
        Public iaOutList() As Integer
        Public iaOptoList() As Integer
        Public iaRelayList() As Integer
    End Structure

    ''' <summary>
    ''' Allocates iGroupCount empty groups indexed from zero and discards any earlier groups,
    ''' because there is no Preserve; a count of zero gives an empty array, and each group's four
    ''' lists stay unallocated until the caller sizes them.
    ''' </summary>
    Public Sub Init(ByVal iGroupCount As Integer)
        iCount = iGroupCount
        ReDim group(0 To iCount - 1)
    End Sub

    ''' <summary>
    ''' Exchange-sorts every group's four lists ascending by the upper-cased name at
    ''' alphas(SortR(index)), so each list ends up ordered by display name.
    ''' </summary>
    Public Sub SortDlists()
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim ct As Integer
        Dim iTemp As Integer

        For i = 0 To iCount - 1
            Try
                ' ct is the stored count, not the array length, so a list shorter than ct raises
                ' an index error, which the Catch below records.
                ct = group(i).iInListCount

                'check integrity of data by making sure we have names for the same number of slots
                ' Exit For leaves the group loop, so a count mismatch also skips the remaining
                ' kinds and every later group.
                If ct <> saIdlistAlphas.Length Then
                    Exit For
                End If

                ' Each pass compares position j with every later position and swaps whenever j's
                ' name is greater, so j ends holding the smallest remaining name. For example, if
                ' the names for indices 0, 1 and 2 are "b", "A" and "c", the list {0,1,2} becomes
                ' {1,0,2}.
                For j = 0 To ct - 1
                    For m = j + 1 To ct - 1
                        Dim st1 As Integer
                        Dim st2 As Integer

                        st1 = group(i).iaInList(j)
                        st2 = group(i).iaInList(m)

                        If UCase(saIdlistAlphas(iaIdlistSortR(st1))) > UCase(saIdlistAlphas(iaIdlistSortR(st2))) Then
                            iTemp = group(i).iaInList(j)
                            group(i).iaInList(j) = group(i).iaInList(m)
                            group(i).iaInList(m) = iTemp
                        End If
                    Next m
                Next j
            Catch ex As Exception
                Dim str As String
                str = "Error Sorting Input Display Lists" & vbCrLf & vbCrLf
                str &= "Error: '" & ex.ToString & "'"
                RecordError("groups.SortDlists", str, scERROR)
            End Try

            Try
                ' Output lists follow the same pattern using the output name and mapping arrays,
                ' and the count check works the same way as for inputs.
                ct = group(i).iOutListCount

                'check integrity of data by making sure we have names for the same number of slots
                If ct <> saOdlistAlphas.Length Then
                    Exit For
                End If

                For j = 0 To ct - 1
                    For m = j + 1 To ct - 1
                        Dim st1 As Integer
                        Dim st2 As Integer

                        st1 = group(i).iaOutList(j)
                        st2 = group(i).iaOutList(m)

                        If UCase(saOdlistAlphas(iaOdlistSortR(st1))) > UCase(saOdlistAlphas(iaOdlistSortR(st2))) Then
                            iTemp = group(i).iaOutList(j)
                            group(i).iaOutList(j) = group(i).iaOutList(m)
                            group(i).iaOutList(m) = iTemp
                        End If
                    Next m
                Next j
            Catch ex As Exception
                Dim str As String
                str = "Error Sorting Output Display Lists" & vbCrLf & vbCrLf
                str &= "Error: '" & ex.ToString & "'"
                RecordError("groups.SortDlists", str, scERROR)
            End Try

            Try
                ' Opto lists use their own name and mapping arrays.
                ct = group(i).iOptoListCount

                'check integrity of data by making sure we have names for the same number of slots
                If ct <> saOPdlistAlphas.Length Then
                    Exit For
                End If

                For j = 0 To ct - 1
                    For m = j + 1 To ct - 1
                        Dim st1 As Integer
                        Dim st2 As Integer

                        st1 = group(i).iaOptoList(j)
                        st2 = group(i).iaOptoList(m)

                        If UCase(saOPdlistAlphas(iaOPdlistSortR(st1))) > UCase(saOPdlistAlphas(iaOPdlistSortR(st2))) Then
                            iTemp = group(i).iaOptoList(j)
                            group(i).iaOptoList(j) = group(i).iaOptoList(m)
                            group(i).iaOptoList(m) = iTemp
                        End If
                    Next m
                Next j
            Catch ex As Exception
                Dim str As String
                str = "Error Sorting Opto Display Lists" & vbCrLf & vbCrLf
                str &= "Error: '" & ex.ToString & "'"
                RecordError("groups.SortDlists", str, scERROR)
            End Try

            Try
                ' Relay lists use their own name and mapping arrays.
                ct = group(i).iRelayListCount

                'check integrity of data by making sure we have names for the same number of slots
                If ct <> saRdlistAlphas.Length Then
                    Exit For
                End If

                For j = 0 To ct - 1
                    For m = j + 1 To ct - 1
                        Dim st1 As Integer
                        Dim st2 As Integer

                        st1 = group(i).iaRelayList(j)
                        st2 = group(i).iaRelayList(m)

                        If UCase(saRdlistAlphas(iaRdlistSortR(st1))) > UCase(saRdlistAlphas(iaRdlistSortR(st2))) Then
                            iTemp = group(i).iaRelayList(j)
                            group(i).iaRelayList(j) = group(i).iaRelayList(m)
                            group(i).iaRelayList(m) = iTemp
                        End If
                    Next m
                Next j
            Catch ex As Exception
                Dim str As String
                str = "Error Sorting Relay Display Lists" & vbCrLf & vbCrLf
                str &= "Error: '" & ex.ToString & "'"
                RecordError("groups.SortDlists", str, scERROR)
            End Try

        Next i
    End Sub
End Structure

''' <summary>
''' Crosspoint table in which each output entry holds parallel per-slot arrays for channel, device
''' id, gain and source type.
''' </summary>
Public Structure XpointMap
    Structure Outputs
        Dim cPlvl As Byte
        ''' <summary>
        ''' Number of filled source slots in chan; IsSourceOn scans only that many slots.
        ''' </summary>
        Dim iSrcCount As Integer
        Dim chan() As Integer
        Dim devid() As Integer
        Dim gain() As Integer
        Dim srctype() As Byte
    End Structure

    Public iInptCount As Integer
    Public iOutptCount As Integer

    Public out() As Outputs

    ''' <summary>
    ''' Clamps both counts to the channel maximums and rebuilds every output with 65 slots (0 to
    ''' 64), discarding any earlier contents.
    ''' </summary>
    Public Sub Init(ByVal iInCount As Integer, ByVal iOutCount As Integer)
        If iInCount > gcMAXINCHANS Then
            iInptCount = gcMAXINCHANS
        Else
            iInptCount = iInCount
        End If

        If iOutCount > gcMAXOUTCHANS Then
            iOutptCount = gcMAXOUTCHANS
        Else
            iOutptCount = iOutCount
        End If

        ' Bounds run from 0 to iOutptCount, giving one more entry than the count; a count of 8
        ' yields out(0) through out(8).
        ReDim out(0 To iOutptCount)

        Dim i As Integer
        For i = 0 To iOutptCount
            ReDim out(i).chan(0 To 64)
            ReDim out(i).gain(0 To 64)
            ReDim out(i).devid(0 To 64)
            ReDim out(i).srctype(0 To 64)
        Next i
    End Sub

    ''' <summary>
    ''' Applies the same clamping as Init, but Preserve keeps existing outputs and their slot
    ''' values; entries above a smaller new count are dropped.
    ''' </summary>
    Public Sub Resize(ByVal iInCount As Integer, ByVal iOutCount As Integer)

        If iInCount > gcMAXINCHANS Then
            iInptCount = gcMAXINCHANS
        Else
            iInptCount = iInCount
        End If

        If iOutCount > gcMAXOUTCHANS Then
            iOutptCount = gcMAXOUTCHANS
        Else
            iOutptCount = iOutCount
        End If

        ReDim Preserve out(0 To iOutptCount)

        Dim i As Integer
        For i = 0 To iOutptCount
            ReDim Preserve out(i).chan(0 To 64)
            ReDim Preserve out(i).gain(0 To 64)
            ReDim Preserve out(i).devid(0 To 64)
            ReDim Preserve out(i).srctype(0 To 64)
        Next i
    End Sub

    ''' <summary>
    ''' Does a linear search for iInpt among the filled channel slots of one output.
    ''' </summary>
    Public Function IsSourceOn(ByVal iInpt As Integer, ByVal iOutpt As Integer) As Boolean
        'returns TRUE if this Input (iInpt) is already on this 'OUTPUTS Input chan' or 'SUM Output'
        Dim i As Integer, ct As Integer

        ' Indexes at or above the stored counts return False before any array access.
        If iOutpt >= iOutptCount Then Return False

        If iInpt >= iInptCount Then Return False

        ct = out(iOutpt).iSrcCount
        ' The cap keeps the scan within slots 0 to 63, so a count of 70 is scanned as 64 slots.
        If ct > 64 Then ct = 64

        For i = 0 To ct - 1
            If out(iOutpt).chan(i) = iInpt Then
                Return True
            End If
        Next i

        Return False
    End Function
End Structure
