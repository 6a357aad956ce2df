' Adds per-shadow-set aggregate columns to each fcm volume table in the shared t4Dataset, then
' fills them row by row by combining the T4FcMon figures of each set's member volumes. When the
' form is shown it hides itself and runs processShadowVolumes. That method first adds every
' SHADOWA and SHADOWB column and builds nodeIndex from Control_Data, and only then hands each
' table name to processShadowSetValues, in parallel by default. Workers share t4Dataset,
' shadowProgressData and the Control_Data table. cancelShadowProcessing signals spCT, whose token
' is checked by both Parallel.ForEach and each worker.
Imports System.Threading

Public Class ShadowProcessing

    ''' <summary>
    ''' Selects Parallel.ForEach over the sequential loop in processShadowVolumes; nothing in this
    ''' class changes it.
    ''' </summary>
    Dim parallelProcessing As Boolean = True
    ''' <summary>
    ''' Names of the fcm tables, filled during column setup; each name becomes one unit of work for
    ''' processShadowSetValues.
    ''' </summary>
    Dim tableList As New List(Of String)
    ''' <summary>
    ''' Maps a Control_Data first-column value to its row index, so a worker can find the progress
    ''' row for its volume key.
    ''' </summary>
    Dim nodeIndex As New Hashtable
    ''' <summary>
    ''' One source per form instance; once Cancel is called the token stays cancelled for the rest
    ''' of that instance's life.
    ''' </summary>
    Dim spCT As New CancellationTokenSource
    ''' <summary>
    ''' Carries the token and parallelism limit into Parallel.ForEach; workers also read the token
    ''' from here for their own checks.
    ''' </summary>
    Dim shadParallelOptions As New ParallelOptions
    ''' <summary>
    ''' DoEvents lets the form finish showing before it is hidden. The call below is awaited, so a
    ''' run that fails (a cancel inside Parallel.ForEach throws) is reported and still clears the
    ''' in-progress flag and closes the form.
    ''' </summary>
    Private Async Sub shadowProcessing_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Application.DoEvents()
        ' Stays True until processShadowVolumes reaches its end or the catch below clears it.
        shadowProcessingInProgress = True
        Me.Hide()
        Application.DoEvents()
        Try
            Await processShadowVolumes()
        Catch ex As Exception
            ' Reached when processShadowVolumes throws, so its own flag reset and Close are
            ' skipped and must be repeated here.
            errorReporter("Shadow processing error - " & ex.ToString)
            shadowProcessingInProgress = False
            Me.Close()
        End Try
    End Sub

    Public Sub cancelShadowProcessing()
        Console.WriteLine("Attempting abort")
        ' Only signals the token; work stops when Parallel.ForEach next checks it or when a worker
        ' reaches its check after a shadow set.
        spCT.Cancel()
    End Sub

    Public Async Function processShadowVolumes() As Task
        ' Progress from any earlier run is dropped; each fcm table gets a fresh 0 entry below.
        shadowProgressData.Clear()
        shadowProcessingStartTime = Now().ToString
        ' The end time is filled only when the run completes normally, so it stays empty after a
        ' failure or cancel.
        shadowProcessingEndTime = ""

        '   Add per-volume shadow set values to the t4dataset

        Dim tableName As String
        For Each dt As DataTable In t4Dataset.Tables
            ' The match is case-sensitive and can fall anywhere in the name. The name must contain
            ' an underscore, because its second segment becomes the volume key; for example
            ' "fcm_3" gives "3".
            If dt.TableName.Contains("fcm") Then
                tableName = dt.TableName.Split("_")(1)
                tableList.Add(dt.TableName)
                shadowProgressData.TryAdd(dt.TableName, 0)
                ' Eight columns are added per set key per table; with two A keys and one B key
                ' each fcm table gains 24 columns.
                For Each sv As String In shadowSetListA.Keys
                    Dim rateNames As String() = {"Read I/O rate", "Write I/O rate", "Total I/O rate", "Read Xfer rate (MB/sec)", "Write Xfer rate (MB/sec)",
                                             "Total Xfer rate (MB/sec)", "Avg Read I/O size", "Avg Write I/O size"}
                    For Each rateName As String In rateNames
                        ' For volume "3" and set "S1" this builds "[3][SHADOWA]Read I/O rate $S1",
                        ' the exact name processShadowSetValues later writes to.
                        Dim fieldName As String = "[" & tableName & "][SHADOWA]" & rateName & " $" & sv
                        t4Dataset.Tables(dt.TableName).Columns.Add(fieldName)
                        ' Keeps a comma-joined list of every column created for this set, across
                        ' all tables.
                        shadowFieldListA(sv) = shadowFieldListA(sv).ToString & "," & fieldName

                        ' A field name already present has this table's name appended, so the
                        ' value becomes a comma-separated list of the tables that carry it.
                        If fieldNameHash.ContainsKey(fieldName) Then
                            fieldNameHash(fieldName) = fieldNameHash(fieldName).ToString & "," & dt.TableName
                        Else
                            fieldNameHash.Add(fieldName, dt.TableName)
                        End If
                    Next


                Next
                ' The B group is optional; with no B sets only SHADOWA columns exist.
                If shadowSetListB.Count > 0 Then
                    For Each sv As String In shadowSetListB.Keys
                        Dim rateNames As String() = {"Read I/O rate", "Write I/O rate", "Total I/O rate", "Read Xfer rate (MB/sec)", "Write Xfer rate (MB/sec)",
                                             "Total Xfer rate (MB/sec)", "Avg Read I/O size", "Avg Write I/O size"}
                        For Each rateName As String In rateNames
                            Dim fieldName As String = "[" & tableName & "][SHADOWB]" & rateName & " $" & sv
                            t4Dataset.Tables(dt.TableName).Columns.Add(fieldName)
                            shadowFieldListB(sv) = shadowFieldListB(sv).ToString & "," & fieldName

                            If fieldNameHash.ContainsKey(fieldName) Then
                                fieldNameHash(fieldName) = fieldNameHash(fieldName).ToString & "," & dt.TableName
                            Else
                                fieldNameHash.Add(fieldName, dt.TableName)
                            End If
                        Next

                    Next
                End If

            End If
        Next

        ' Starts at 1, so row 0 is never indexed. When a key repeats, the first row keeps the
        ' entry.
        For i = 1 To t4Dataset.Tables("Control_Data").Rows.Count - 1
            If Not nodeIndex.ContainsKey(t4Dataset.Tables("Control_Data").Rows(i).Item(0)) Then
                nodeIndex.Add(t4Dataset.Tables("Control_Data").Rows(i).Item(0), i)
            End If
        Next

        '   Use the ParallelOptions to pass the CancellationToken
        '   and ProcessorCount into Parallel.ForEach().
        shadParallelOptions.CancellationToken = spCT.Token
        ' Caps concurrent workers at the machine's logical processor count.
        shadParallelOptions.MaxDegreeOfParallelism = System.Environment.ProcessorCount


        If parallelProcessing Then

            ' Blocks until every table has been processed. A cancel makes it throw
            ' OperationCanceledException, which ends up in the Shown handler's catch.
            Parallel.ForEach(Me.tableList, shadParallelOptions, AddressOf processShadowSetValues)
        Else
            For Each tName As String In tableList
                processShadowSetValues(tName)
            Next

            Await Task.WhenAll()
        End If

        ' Only reached when no exception escaped, so the flag reset and Close here cover the
        ' success path.
        shadowProcessingInProgress = False
        shadowProcessingEndTime = Now().ToString
        Me.Close()

    End Function

    ''' <summary>
    ''' This runs concurrently for different tables. Each call writes only its own table's rows and
    ''' its node's Control_Data row; Control_Data is shared, so that write holds its lock.
    ''' </summary>
    Private Async Sub processShadowSetValues(ByVal tableName As String)
        ' Stage codes go into the error report. The 1002 and 6002 ranges also count the member
        ' volumes already handled, so a failure at 1004 means two present A members had been read.
        Dim currentStage = 0

        Try
            ' Same key derivation as in processShadowVolumes, so the column prefixes built here
            ' match the columns added there.
            Dim VolumeNo As String = tableName.Split("_")(1)
            Dim fcmMon As String = "[" & VolumeNo & "][T4FcMon]"
            Dim SHADOWA As String = "[" & VolumeNo & "][SHADOWA]"
            Dim SHADOWB As String = "[" & VolumeNo & "][SHADOWB]"
            ' The row whose ShadowProgress cell this worker updates.
            Dim controlRowNo As Integer = nodeIndex(VolumeNo)
            ' Starts at 1 and rises once per shadow set, so after n sets the recorded progress is
            ' n+1.
            Dim controlProcessed As Integer = 1
            Dim ssList As New List(Of String)
            Dim ssListA As New Hashtable
            Dim ssListB As New Hashtable
            ' Previous progress value, passed as the comparison value when the entry is updated
            ' after each set.
            Dim shadowsProcessed = shadowProgressData(tableName)

            Dim shSetList As String
            currentStage = 1
            ' ssListA keeps each A set's member count, taken from its comma-separated member list;
            ' that count is later the divisor for the average sizes.
            For Each shSetList In shadowSetListA.Keys
                ssList.Add(shSetList)
                ssListA.Add(shSetList, shadowSetListA(shSetList).ToString.Split(",").Length)
            Next
            For Each shSetList In shadowSetListB.Keys
                ' ssList is the union of A and B keys, A keys first. A key found in both groups is
                ' listed once but handled by both branches below.
                If Not ssList.Contains(shSetList) Then
                    ssList.Add(shSetList)
                End If
                ssListB.Add(shSetList, shadowSetListB(shSetList).ToString.Split(",").Length)
            Next
            currentStage = 2

            For Each SetVol As String In ssList

                ' Each set walks every row of the table, so the work grows with sets times rows
                ' times members.
                For Each drRow As DataRow In t4Dataset.Tables(tableName).Rows
                    currentStage = 3
                    If shadowSetListA.ContainsKey(SetVol) Then
                        Dim cumIORate, cumWriteRate, cumTotRate, cumXferRate, cumWrXferRate, cumTotXferRate, cumAvgReadIOsz, cumAvgWriteIOsz As Double
                        cumIORate = 0
                        cumWriteRate = 0
                        cumTotRate = 0
                        cumXferRate = 0
                        cumWrXferRate = 0
                        cumTotXferRate = 0
                        cumAvgReadIOsz = 0
                        cumAvgWriteIOsz = 0
                        currentStage = 1002

                        For Each vName As String In shadowSetListA(SetVol).ToString.Split(",")
                            ' Members without a T4FcMon column in this table are skipped, but they
                            ' still count in the ssListA divisor.
                            If drRow.Table.Columns.Contains(fcmMon & "Read I/O rate " & vName) Then
                                currentStage += 1
                                If Not IsDBNull(drRow(fcmMon & "Read I/O rate " & vName)) Then
                                    ' Read I/O and read transfer are added only when both cells
                                    ' are non-null, so the two totals always cover the same
                                    ' members.
                                    If Not IsDBNull(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName)) Then
                                        ' Under ReadBoth the read figures take the largest
                                        ' member value instead of the sum. For example, members at
                                        ' 100 and 60 give 100 here and 160 otherwise.
                                        If shadowReadPolicy = shadowReadPolicies.ReadBoth Then
                                            cumIORate = Math.Max(CDbl(drRow(fcmMon & "Read I/O rate " & vName)), cumIORate)
                                            cumXferRate = Math.Max(CDbl(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName)), cumXferRate)
                                        Else
                                            cumIORate += CDbl(drRow(fcmMon & "Read I/O rate " & vName))
                                            cumXferRate += CDbl(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName))
                                        End If

                                    End If
                                End If
                                ' The remaining six metrics are added independently, so a null in
                                ' one does not stop the others.
                                If Not IsDBNull(drRow(fcmMon & "Write I/O rate " & vName)) Then
                                    cumWriteRate += CDbl(drRow(fcmMon & "Write I/O rate " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Total I/O rate " & vName)) Then
                                    cumTotRate += CDbl(drRow(fcmMon & "Total I/O rate " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Write Xfer rate (MB/sec) " & vName)) Then
                                    cumWrXferRate += CDbl(drRow(fcmMon & "Write Xfer rate (MB/sec) " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Total Xfer rate (MB/sec) " & vName)) Then
                                    cumTotXferRate += CDbl(drRow(fcmMon & "Total Xfer rate (MB/sec) " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Avg Read I/O size " & vName)) Then
                                    cumAvgReadIOsz += CDbl(drRow(fcmMon & "Avg Read I/O size " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Avg Write I/O size " & vName)) Then
                                    cumAvgWriteIOsz += CDbl(drRow(fcmMon & "Avg Write I/O size " & vName))
                                End If
                            End If
                        Next
                        currentStage = 4
                        ' The average sizes are the sum over present members divided by the full
                        ' member count; members a, b and c with sizes 8 and 16 and c missing give
                        ' 24 / 3 = 8.
                        If CInt(ssListA(SetVol)) <> 0 Then
                            cumAvgReadIOsz = cumAvgReadIOsz / CInt(ssListA(SetVol))
                            cumAvgWriteIOsz = cumAvgWriteIOsz / CInt(ssListA(SetVol))
                        Else
                            cumAvgReadIOsz = 0
                            cumAvgWriteIOsz = 0
                        End If
                        ' Every SHADOWA cell for this set is written on each row; if no member was
                        ' present the cell gets 0, not null.
                        drRow(SHADOWA & "Read I/O rate $" & SetVol) = cumIORate
                        drRow(SHADOWA & "Write I/O rate $" & SetVol) = cumWriteRate
                        drRow(SHADOWA & "Total I/O rate $" & SetVol) = cumTotRate
                        drRow(SHADOWA & "Read Xfer rate (MB/sec) $" & SetVol) = cumXferRate
                        drRow(SHADOWA & "Write Xfer rate (MB/sec) $" & SetVol) = cumWrXferRate
                        drRow(SHADOWA & "Total Xfer rate (MB/sec) $" & SetVol) = cumTotXferRate
                        drRow(SHADOWA & "Avg Read I/O size $" & SetVol) = cumAvgReadIOsz
                        drRow(SHADOWA & "Avg Write I/O size $" & SetVol) = cumAvgWriteIOsz
                        currentStage = 5
                    End If

                    ' Repeats the A aggregation with the B member list, the ssListB divisor and
                    ' the SHADOWB columns.
                    If shadowSetListB.ContainsKey(SetVol) Then
                        currentStage = 6
                        Dim cumIORate, cumWriteRate, cumTotRate, cumXferRate, cumWrXferRate, cumTotXferRate, cumAvgReadIOsz, cumAvgWriteIOsz As Double
                        cumIORate = 0
                        cumWriteRate = 0
                        cumTotRate = 0
                        cumXferRate = 0
                        cumWrXferRate = 0
                        cumTotXferRate = 0
                        cumAvgReadIOsz = 0
                        cumAvgWriteIOsz = 0
                        currentStage = 6002
                        For Each vName As String In shadowSetListB(SetVol).ToString.Split(",")
                            If drRow.Table.Columns.Contains(fcmMon & "Read I/O rate " & vName) Then
                                currentStage += 1
                                If Not IsDBNull(drRow(fcmMon & "Read I/O rate " & vName)) Then
                                    If Not IsDBNull(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName)) Then
                                        ' Same maximum-versus-sum rule as the A group.
                                        If shadowReadPolicy = shadowReadPolicies.ReadBoth Then
                                            cumIORate = Math.Max(CDbl(drRow(fcmMon & "Read I/O rate " & vName)), cumIORate)
                                            cumXferRate = Math.Max(CDbl(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName)), cumXferRate)
                                        Else
                                            cumIORate += CDbl(drRow(fcmMon & "Read I/O rate " & vName))
                                            cumXferRate += CDbl(drRow(fcmMon & "Read Xfer rate (MB/sec) " & vName))
                                        End If

                                    End If
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Write I/O rate " & vName)) Then
                                    cumWriteRate += CDbl(drRow(fcmMon & "Write I/O rate " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Total I/O rate " & vName)) Then
                                    cumTotRate += CDbl(drRow(fcmMon & "Total I/O rate " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Write Xfer rate (MB/sec) " & vName)) Then
                                    cumWrXferRate += CDbl(drRow(fcmMon & "Write Xfer rate (MB/sec) " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Total Xfer rate (MB/sec) " & vName)) Then
                                    cumTotXferRate += CDbl(drRow(fcmMon & "Total Xfer rate (MB/sec) " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Avg Read I/O size " & vName)) Then
                                    cumAvgReadIOsz += CDbl(drRow(fcmMon & "Avg Read I/O size " & vName))
                                End If
                                If Not IsDBNull(drRow(fcmMon & "Avg Write I/O size " & vName)) Then
                                    cumAvgWriteIOsz += CDbl(drRow(fcmMon & "Avg Write I/O size " & vName))
                                End If
                            End If
                        Next
                        currentStage = 7
                        ' Divides by the B group's member count, not the A group's, even when the
                        ' key is in both groups.
                        If CInt(ssListB(SetVol)) <> 0 Then
                            cumAvgReadIOsz = cumAvgReadIOsz / CInt(ssListB(SetVol))
                            cumAvgWriteIOsz = cumAvgWriteIOsz / CInt(ssListB(SetVol))
                        Else
                            cumAvgReadIOsz = 0
                            cumAvgWriteIOsz = 0
                        End If
                        drRow(SHADOWB & "Read I/O rate $" & SetVol) = cumIORate
                        drRow(SHADOWB & "Write I/O rate $" & SetVol) = cumWriteRate
                        drRow(SHADOWB & "Total I/O rate $" & SetVol) = cumTotRate
                        drRow(SHADOWB & "Read Xfer rate (MB/sec) $" & SetVol) = cumXferRate
                        drRow(SHADOWB & "Write Xfer rate (MB/sec) $" & SetVol) = cumWrXferRate
                        drRow(SHADOWB & "Total Xfer rate (MB/sec) $" & SetVol) = cumTotXferRate
                        drRow(SHADOWB & "Avg Read I/O size $" & SetVol) = cumAvgReadIOsz
                        drRow(SHADOWB & "Avg Write I/O size $" & SetVol) = cumAvgWriteIOsz
                        currentStage = 8
                    End If
                Next

                ' Progress advances once per completed set, after all of that set's rows have been
                ' written.
                controlProcessed += 1
                ' Workers for other tables write other rows of this shared table, so the lock
                ' serialises those writes.
                SyncLock t4Dataset.Tables("Control_Data")
                    t4Dataset.Tables("Control_Data").Rows(controlRowNo).Item("ShadowProgress") = controlProcessed
                End SyncLock
                '   Throw an error if a cancellation request is pending.
                shadParallelOptions.CancellationToken.ThrowIfCancellationRequested()
                ' Publishes the new count for this table, then remembers it as the value to
                ' compare against on the next set.
                shadowProgressData.TryUpdate(tableName, controlProcessed, shadowsProcessed)
                shadowsProcessed = controlProcessed

            Next


        Catch ex As Exception
            ' Each table reports under its own key, so failures in several tables are logged
            ' separately.
            errorReporter("Parallel processing error - " & currentStage & " - " & ex.ToString, "Async_proc_error_" & tableName)
        End Try

    End Sub
End Class
