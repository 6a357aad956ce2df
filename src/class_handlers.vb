''' <summary>
''' Parses column names of the form [node][class]rest into class, field and entity parts and records
''' them in hash tables held outside these functions, so results build up across calls.
''' generateClassesHashes walks one table's columns and appends the table name and column name under
''' each class group and under each column. getComponentsByClass splits a single column name into a
''' fieldDetail. generateItemsHashes files that fieldDetail under node\class\field\entity and
''' class\field keys. NET, HBMM and RMS classes get their own handling in each function, and NET is
''' split into NETPROTOCOL and NETADAPTER by protocol name.
''' </summary>
Module class_handlers
    ''' <summary>
    ''' Returns the part after the first dot of the class segment for NET, HBMM and RMS classes; MON
    ''' and every other class give an empty string.
    ''' </summary>
    Public Function getSpecialClassSeriesName(fieldName As String) As String
        Dim returnString As String
        ' Example: "[N1][NET.EWA0]Bytes" loses its "[" characters and splits on "]" into "N1",
        ' "NET.EWA0", "Bytes", so classname is "NET.EWA0" and the NET case returns "EWA0". A name
        ' without "]" makes this index fail.
        Dim classname As String = fieldName.Replace("[", "").Split("]")(1)
        Select Case True
            Case classname Like "NET*"
                returnString = classname.Split(".")(1)

            Case classname Like "HBMM*"
                returnString = classname.Split(".")(1)

            Case classname Like "RMS*"
                returnString = classname.Split(".")(1)

            Case classname Like "MON*"
                returnString = ""

            Case Else
                returnString = ""
        End Select
        Return returnString
    End Function


    ''' <summary>
    ''' Returns the longest comma list of table names stored for any column seen in this call, or 0
    ''' if no column qualifies or the first step fails.
    ''' </summary>
    Function generateClassesHashes(ByRef inputTable As DataTable, Optional ByRef reportLabel As Label = Nothing) As Integer
        Dim maxStringLength As Integer = 0
        Dim fullFieldName As String
        Dim splittedName As String
        Dim reportIndicator(3) As String
        Dim tableTime As String
        Dim nodeName As String
        Dim itemCounter As Integer
        Dim spinCounter As Integer = 0
        Dim itemName As String
        Try
            tableTime = inputTable.TableName
            nodeName = inputTable.TableName.Split("_")(0)
            itemCounter = 0

            reportIndicator(0) = " | "
            reportIndicator(1) = " / "
            reportIndicator(2) = "---"
            reportIndicator(3) = " \ "


            ' The "Sample Time" entry is set once, to the first table processed, and is not
            ' updated by later tables.
            If fieldNameHash.ContainsKey("Sample Time") = False Then
                fieldNameHash.Add("Sample Time", tableTime)
            End If

            For Each myField As DataColumn In inputTable.Columns
                fullFieldName = myField.ColumnName
                ' InStr is 1-based, so Substring starts just after the first "]":
                ' "[N1][MON.DSK]Free DKA0" becomes "[MON.DSK]Free DKA0". With no "]", InStr is 0
                ' and the whole name is kept.
                splittedName = fullFieldName.Substring(InStr(fullFieldName, "]"))
                ' Only columns that still carry a bracketed class are grouped; SHADOW and Sample
                ' Time columns are left out.
                If splittedName.Contains("[") And splittedName.Contains("]") And splittedName.Contains("SHADOW") = False And splittedName.Contains("Sample Time") = False Then

                    If splittedName.Contains("[NET.") Then
                        ' Groups NET classes by prefix: TCP, INET and DECN become NETPROTOCOL and
                        ' other NET classes NETADAPTER, the same names generateItemsHashes uses.
                        If splittedName.Contains("[NET.TCP") Or splittedName.Contains("[NET.INET") Or splittedName.Contains("[NET.DECN") Then
                            itemName = "NETPROTOCOL"
                        Else
                            itemName = "NETADAPTER"
                        End If
                    ElseIf splittedName.Contains("[HBMM.") Then
                        itemName = "HBMM"
                    ElseIf splittedName.Contains("[RMS.") Then
                        itemName = "RMS"
                    Else
                        ' Other classes are grouped by the full bracket text, e.g. "MON.DSK".
                        itemName = splittedName.Split("[")(1).Split("]")(0)
                    End If


                    If classesTableHash.ContainsKey(itemName) Then
                        If ("," + classesTableHash.Item(itemName).ToString + ",").Contains("," + tableTime + ",") = False Then
                            classesTableHash.Item(itemName) = classesTableHash.Item(itemName).ToString + "," + tableTime
                        End If
                        classesFieldsHash.Item(itemName) = classesFieldsHash.Item(itemName).ToString + "," + fullFieldName
                    Else
                        classesTableHash.Add(itemName, tableTime)
                        classesFieldsHash.Add(itemName, fullFieldName)

                    End If

                    If fieldNameHash.ContainsKey(fullFieldName) = False Then
                        fieldNameHash.Add(fullFieldName, tableTime)
                    Else
                        ' Each column keeps a comma list of every table it appeared in, in
                        ' processing order.
                        fieldNameHash.Item(fullFieldName) = fieldNameHash.Item(fullFieldName).ToString + "," + tableTime
                    End If
                    ' The length of that list string is what the caller gets back.
                    maxStringLength = Math.Max(maxStringLength, fieldNameHash.Item(fullFieldName).ToString.Length)
                End If


                ' Every 50th column, counted over all columns and only when a label is given,
                ' shows the count and runs Application.DoEvents so the UI can repaint during long
                ' scans.
                If IsNothing(reportLabel) = False Then
                    If itemCounter Mod 50 = 0 Then
                        spinCounter = (Int(itemCounter / 50) Mod 4)
                        reportLabel.Text = itemCounter.ToString
                        Application.DoEvents()
                    End If
                    itemCounter += 1
                End If
            Next
        Catch ex As Exception
            ' Errors are reported rather than thrown, and the maximum found so far is still
            ' returned.
            errorReporter("generatClassesError - message is " & ex.Message, "")
        End Try

        Return maxStringLength
    End Function


    ''' <summary>
    ''' Splits a column name into className, fieldName and entityName according to its class
    ''' segment; processShadowDetails decides whether SHADOW columns are parsed or returned with
    ''' empty names.
    ''' </summary>
    Function getComponentsByClass(dataField As String, Optional processShadowDetails As Boolean = False) As fieldDetail
        Dim returnValue As New fieldDetail
        ' As in getSpecialClassSeriesName, element 0 is the node, 1 the class and 2 the text after
        ' the class.
        Dim splittedName() As String = dataField.Replace("[", "").Split("]")
        Dim itemNameParts() As String


        ' Words come from the text after the class when present; otherwise the class segment
        ' itself is split on spaces.
        If splittedName.Length > 2 Then
            itemNameParts = splittedName(2).Split(" ")
        Else
            itemNameParts = splittedName(1).Split(" ")
        End If

        Dim partsCount As Integer = itemNameParts.Length


        ' MON classes keep the whole segment ("MON.DSK"); others keep only the prefix before the
        ' first dot ("NET.EWA0" gives "NET").
        If splittedName(1).Split(".")(0) = "MON" Then
            returnValue.className = splittedName(1)
        Else
            returnValue.className = splittedName(1).Split(".")(0)
        End If

        ' Cases are tried in order and the first true one wins, so a custom class whose name also
        ' matches an earlier pattern such as "NET*" is parsed by that earlier case.
        Select Case True
            ' Example: "Free DKA0" gives field "Free" and entity "DKA0"; fewer than two words
            ' makes the index fail.
            Case splittedName(1) Like "MON.DSK"
                returnValue.fieldName = itemNameParts(0)
                returnValue.entityName = itemNameParts(1)

            ' The first two words form the entity and all remaining words form the field.
            Case splittedName(1) Like "MON.MODES"
                For i = 2 To itemNameParts.Length - 1
                    returnValue.fieldName += itemNameParts(i) + " "
                Next
                returnValue.fieldName = returnValue.fieldName.Trim()
                returnValue.entityName = itemNameParts(0) + " " + itemNameParts(1)

            ' The last word is the field; each earlier word is appended after a space, so the
            ' entity begins with a space.
            Case splittedName(1) Like "MON.PROC" Or splittedName(1) Like "PROCESS"
                returnValue.fieldName = itemNameParts(partsCount - 1)
                For i = 0 To partsCount - 2
                    returnValue.entityName += " " + itemNameParts(i)
                Next

            Case splittedName(1) Like "NET*"
                returnValue.fieldName = splittedName(2)
                returnValue.entityName = splittedName(1).Split(".")(1)
                ' Commas around the list and the name make only exact TCP, INET or DECN match, so
                ' "TCPX" is not a protocol.
                returnValue.isNetworkProtocol = (",TCP,INET,DECN,".Contains("," + returnValue.entityName + ","))

            ' Example: "Read Ops (DKA0)" gives field "Read Ops" and entity "DKA0" with the
            ' parentheses removed.
            Case splittedName(1) Like "T4Fc*"
                For i = 0 To partsCount - 2
                    returnValue.fieldName += itemNameParts(i) + " "
                Next
                returnValue.fieldName = returnValue.fieldName.Trim()
                returnValue.entityName = itemNameParts(partsCount - 1).Replace("(", "").Replace(")", "")

            Case splittedName(1) Like "HBMM*"
                returnValue.fieldName = splittedName(1).Split(".")(1)
                returnValue.entityName = splittedName(2)

            Case splittedName(1) Like "RMS*"
                Dim RMSparts() As String = splittedName(1).Split(".")
                ' The class needs at least four dot-separated parts: "RMS.F1.X.Stat" with text
                ' "Reads" gives field "Stat-Reads" and entity "F1".
                returnValue.fieldName = RMSparts(3) + "-" + splittedName(2)
                returnValue.entityName = RMSparts(1)

            Case splittedName(1) Like "SHADOW*"
                If processShadowDetails = True Then

                    For i = 0 To partsCount - 2
                        returnValue.fieldName += itemNameParts(i) + " "
                    Next
                    returnValue.fieldName = returnValue.fieldName.Trim()
                    returnValue.entityName = itemNameParts(partsCount - 1)
                Else
                    returnValue.fieldName = ""
                    returnValue.entityName = ""
                End If

            ' Custom classes are looked up by their full class segment; a "dc1" source takes its
            ' name from the part after the class's dot and the other name from the text after the
            ' class.
            Case listOfCustomClasses.Contains(splittedName(1))
                Dim thisCustomClass As t4ClassDescriptor = customClassDescriptions(splittedName(1))

                If thisCustomClass.t4FieldSource.StartsWith("dc1") Or thisCustomClass.t4ItemSource.StartsWith("dc1") Then
                    If thisCustomClass.t4FieldSource.StartsWith("dc1") Then
                        returnValue.fieldName = splittedName(1).Split(".")(1)
                        returnValue.entityName = splittedName(2)
                    Else
                        returnValue.entityName = splittedName(1).Split(".")(1)
                        returnValue.fieldName = splittedName(2)
                    End If
                Else   'all custom classes except composed ones
                    ' For "dc2" sources, "dc2.1" uses every word but the last and "dc2.2" every
                    ' word but the first; other source values leave that name unset.
                    If thisCustomClass.t4FieldSource = "dc2.1" Then
                        For i = 0 To partsCount - 2
                            returnValue.fieldName += itemNameParts(i) + " "
                        Next
                        returnValue.fieldName = returnValue.fieldName.Trim()
                    ElseIf thisCustomClass.t4FieldSource = "dc2.2" Then
                        For i = 1 To partsCount - 1
                            returnValue.fieldName += itemNameParts(i) + " "
                        Next
                        returnValue.fieldName = returnValue.fieldName.Trim()
                    End If
                    If thisCustomClass.t4ItemSource = "dc2.2" Then
                        returnValue.entityName = itemNameParts(partsCount - 1).Replace("(", "").Replace(")", "")
                    ElseIf thisCustomClass.t4ItemSource = "dc2.1" Then
                        returnValue.entityName = itemNameParts(0).Replace("(", "").Replace(")", "")
                    End If
                End If
            ' Any remaining class takes the text after the class as the field and leaves the
            ' entity as created.
            Case Else
                returnValue.fieldName = splittedName(2)
        End Select

        Return returnValue
    End Function

    ''' <summary>
    ''' Always returns 0; its work is the two hash updates, keyed by the class name mapped as in
    ''' generateClassesHashes.
    ''' </summary>
    Function generateItemsHashes(nodeName As String, classItemDescription As fieldDetail, fullDataColumnName As String) As Integer
        Dim newClassName As String = classItemDescription.className
        Select Case newClassName
            Case "HBMM"
                ' Keys are node\class\field\entity and map to the first full column name seen;
                ' later columns with the same key are ignored.
                If availableItemsHash.Contains(nodeName + "\" + "HBMM" + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName) = False Then
                    availableItemsHash.Add(nodeName + "\" + "HBMM" + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName, fullDataColumnName)
                End If
            Case "NET"
                If classItemDescription.isNetworkProtocol = True Then
                    newClassName = "NETPROTOCOL"
                Else
                    newClassName = "NETADAPTER"
                End If

                If availableItemsHash.Contains(nodeName + "\" + newClassName + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName) = False Then
                    availableItemsHash.Add(nodeName + "\" + newClassName + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName, fullDataColumnName)
                End If
            Case "RMS"
                If availableItemsHash.Contains(nodeName + "\" + "RMS" + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName) = False Then
                    availableItemsHash.Add(nodeName + "\" + "RMS" + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName, fullDataColumnName)
                End If
            Case Else
                ' Here the key uses the full class segment from the column name, e.g. "MON.DSK" or
                ' "T4Fc.X", not the dot prefix held in className.
                If availableItemsHash.Contains(nodeName + "\" + fullDataColumnName.Replace("[", "").Split("]")(1) + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName) = False Then
                    availableItemsHash.Add(nodeName + "\" + fullDataColumnName.Replace("[", "").Split("]")(1) + "\" + classItemDescription.fieldName + "\" + classItemDescription.entityName, fullDataColumnName)
                End If
        End Select

        ' This key uses newClassName, which outside the HBMM, NET and RMS cases is
        ' classItemDescription.className, so it can differ from the class part of the item key
        ' above.
        If availableFieldItemsHash.ContainsKey(newClassName + "\" + classItemDescription.fieldName) Then
            ' Commas are placed around the list and the name before the check so that only whole
            ' entries match, the first and last included.
            If Not (("," + availableFieldItemsHash.Item(newClassName + "\" + classItemDescription.fieldName).ToString + ",").Contains("," + classItemDescription.entityName + ",")) Then
                availableFieldItemsHash.Item(newClassName + "\" + classItemDescription.fieldName) = availableFieldItemsHash.Item(newClassName + "\" + classItemDescription.fieldName).ToString + "," + classItemDescription.entityName
            End If
        Else
            availableFieldItemsHash.Add(newClassName + "\" + classItemDescription.fieldName, classItemDescription.entityName)
            ' A class\field pair is added to its class's pointer list only when the pair is first
            ' seen, so each pair appears once in that list.
            If newAvailItemPointerHash.ContainsKey(newClassName) Then
                newAvailItemPointerHash.Item(newClassName) = newAvailItemPointerHash.Item(newClassName).ToString + "," + newClassName + "\" + classItemDescription.fieldName
            Else
                newAvailItemPointerHash.Add(newClassName, newClassName + "\" + classItemDescription.fieldName)
            End If
        End If

        Return 0
    End Function


End Module
