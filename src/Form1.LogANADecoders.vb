' Turns contact records from several sources into the form's pending "New..." fields, using the
' shared Adif1 record as the staging area. Four wrappers let logANA fill Adif1 and then copy it
' out. The two mshv routines split a semicolon record themselves, adjust its times, and convert
' the frequency and numeric mode codes when TextBox6 or TextBox7 is yellow, then write the
' converted values back into Adif1. Each source has its own numbered call, date and time fields
' (9, 8, 5, 6, 7, 3), while report, band, mode and the rest are shared, so the last source parsed
' wins. logANAwsjt scans the line buffer str for reports, and lotwMakeAdif prefixes UploadAdifData
' with an ADIF header.
Imports System.Drawing
Imports System
Imports System.Math
Imports System.Array
Imports System.Media
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the 9-numbered call, date and time fields. The shared fields such as NewRST_SENT and
    ''' NewBAND are overwritten on every call, whatever the source.
    ''' </summary>
    Private Sub logANAjs8call(s As String)

        ' logANA must fill Adif1 before the copies below, because they read whatever it leaves
        ' there.
        logANA(s)

        NewCALL9 = Adif1.HisCall
        NewQSO_DATE9 = Adif1.qso_date
        NewQSO_DATE_OFF9 = Adif1.qso_date_off
        NewTIME_ON9 = Adif1.time_on
        NewTIME_OFF9 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq
        NewMODE = Adif1.mode
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        ' The QRZ-named fields take the same name, QTH and address as the plain ones; nothing here
        ' looks them up separately.
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status

    End Sub

    ''' <summary>
    ''' Same copy as logANAjs8call, but into the 8-numbered call, date and time fields.
    ''' </summary>
    Private Sub logANAjtalert(s As String)

        logANA(s)

        NewCALL8 = Adif1.HisCall
        NewQSO_DATE8 = Adif1.qso_date
        NewQSO_DATE_OFF8 = Adif1.qso_date_off
        NewTIME_ON8 = Adif1.time_on
        NewTIME_OFF8 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq
        NewMODE = Adif1.mode
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status

    End Sub

    ''' <summary>
    ''' Same copy as logANAjs8call, but into the 5-numbered call, date and time fields.
    ''' </summary>
    Private Sub logANAjtdx(s As String)

        logANA(s)

        NewCALL5 = Adif1.HisCall
        NewQSO_DATE5 = Adif1.qso_date
        NewQSO_DATE_OFF5 = Adif1.qso_date_off
        NewTIME_ON5 = Adif1.time_on
        NewTIME_OFF5 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq
        NewMODE = Adif1.mode
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status

    End Sub

    ''' <summary>
    ''' Parses one semicolon-separated record without logANA, normalises it into Adif1 and copies
    ''' the result into the 6-numbered and shared fields.
    ''' </summary>
    Private Sub logANAmshv(s As String)

        Dim result(32) As String
        Dim ss As String = ";"

        ' Every Adif1 field is emptied first. If the record has fewer than 13 fields, the
        ' result(12) index on the setAdif line throws, and Adif1 is left with these empty values
        ' rather than the previous record.
        Adif1.HisCall = ""
        Adif1.qso_date = ""
        Adif1.qso_date_off = ""
        Adif1.time_on = ""
        Adif1.time_off = ""
        Adif1.rst_sent = ""
        Adif1.rst_rcvd = ""
        Adif1.band = ""
        Adif1.freq = ""
        Adif1.mode = ""
        Adif1.submode = ""
        Adif1.gridsqure = ""
        Adif1.qsl_via = ""
        Adif1.name = ""
        Adif1.adif_qth = ""
        Adif1.adif_address = ""
        Adif1.comment = ""
        Adif1.notes = ""
        Adif1.qslmsg = ""
        Adif1.prop_mode = ""
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        Adif1.station_callsign = ""
        Adif1.my_gridsqure = ""
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""
        Adif1.hrdlog_qsl_sent = ""

        result = s.Split(ss)
        ' The record is split on ";". The fields are: 0 start date, 1 start time, 2 end date, 3
        ' end time, 4 call, 5 mode, 6 report sent, 7 report received, 8 grid, 9 band, 10
        ' frequency, 11 comment and QSL message, 12 propagation mode. The input needs
        ' at least as many fields as the highest index used here. The array from Split replaces
        ' the one declared above.
        Adif1.setAdif(result(4), result(0), result(2), result(1), result(3), result(6), result(7), result(9), result(10), result(5), "", result(8), "", "", "", result(11), "", result(11), result(12), "", "", "", "", "", "", "", "")
        ' The same values passed to setAdif are also written field by field. result(11) feeds both
        ' comment and qslmsg, and every field the record does not carry is set empty.
        Adif1.HisCall = result(4)
        Adif1.qso_date = result(0)
        Adif1.qso_date_off = result(2)
        Adif1.time_on = result(1)
        Adif1.time_off = result(3)
        Adif1.rst_sent = result(6)
        Adif1.rst_rcvd = result(7)
        Adif1.band = result(9)
        Adif1.freq = result(10)
        Adif1.mode = result(5)
        Adif1.submode = ""
        Adif1.gridsqure = result(8)
        Adif1.qsl_via = ""
        Adif1.name = ""
        Adif1.adif_qth = ""
        Adif1.adif_address = ""
        Adif1.comment = result(11)
        Adif1.notes = ""
        Adif1.qslmsg = result(11)
        Adif1.prop_mode = result(12)
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        Adif1.station_callsign = ""
        Adif1.my_gridsqure = ""
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""
        Adif1.hrdlog_qsl_sent = ""

        ' With checkEnd set and both end values present, the contact is stamped at its end. For
        ' example, an end date and end time of 123045 replace the start date and start time, while
        ' qso_date_off and time_off stay unchanged.
        If checkEnd = True And Adif1.qso_date_off <> "" And Adif1.time_off <> "" Then
            Adif1.qso_date = Adif1.qso_date_off
            Adif1.time_on = Adif1.time_off
        End If

        ' With checkUseS off, both times keep only their first four characters, so 123045 becomes
        ' 1230. If either time is shorter than four characters, neither is cut.
        If checkUseS = False And Adif1.time_on.Length >= 4 And Adif1.time_off.Length >= 4 Then
            Adif1.time_on = Adif1.time_on.Substring(0, 4)
            Adif1.time_off = Adif1.time_off.Substring(0, 4)
        End If

        ' The 6-numbered fields receive the call, date and time after the end-time and
        ' four-character adjustments above.
        NewCALL6 = Adif1.HisCall
        NewQSO_DATE6 = Adif1.qso_date
        NewQSO_DATE_OFF6 = Adif1.qso_date_off
        NewTIME_ON6 = Adif1.time_on
        NewTIME_OFF6 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq

        ' The frequency is only reformatted while TextBox6 is yellow. Otherwise NewFREQ keeps the
        ' raw text assigned just above.
        If TextBox6.BackColor = Color.Yellow Then
            If checkFcnv = True Then
                ' A decimal point is placed three digits from the right, and short values are
                ' padded with zeros. For example, 14074 has length 5, so the point goes at index
                ' 2, giving 14.074. The value 50 gives 0.050, and an empty value gives 0.000.
                Dim fa As Integer = Adif1.freq.Length
                Select Case fa
                    Case 0
                        NewFREQ = "0.000"
                    Case 1
                        NewFREQ = "0.00" & Adif1.freq
                    Case 2
                        NewFREQ = "0.0" & Adif1.freq
                    Case 3
                        NewFREQ = "0." & Adif1.freq
                    Case Is > 3
                        NewFREQ = Adif1.freq.Insert((fa - 3), ".")
                End Select
            Else
                NewFREQ = Adif1.freq
            End If
        End If

        NewMODE = Adif1.mode

        If TextBox7.BackColor = Color.Yellow Then
            ' The record's mode field is matched against numeric codes. Code 16 is not listed, and
            ' codes 16, 29 and above, or anything else unmatched, give an empty mode.
            Select Case Adif1.mode
                Case 10
                    NewMODE = "JTMS"
                Case 11
                    NewMODE = "FSK441"
                Case 12
                    NewMODE = "ISCAT-A"
                Case 13
                    NewMODE = "ISCAT-B"
                Case 14
                    NewMODE = "JT6M"
                Case 15
                    NewMODE = "FSK315"
                Case 17
                    NewMODE = "MSK144"
                Case 18
                    NewMODE = "JT65A"
                Case 19
                    NewMODE = "JT65B"
                Case 20
                    NewMODE = "JT65C"
                Case 21
                    NewMODE = "PI4"
                Case 22
                    NewMODE = "FT8"
                Case 23
                    NewMODE = "MSKMS"
                Case 24
                    NewMODE = "FT4"
                Case 25
                    NewMODE = "Q65A"
                Case 26
                    NewMODE = "Q65B"
                Case 27
                    NewMODE = "Q65C"
                Case 28
                    NewMODE = "Q65D"
                Case Else
                    NewMODE = ""
            End Select
        End If
        ' The ADIF carries the mode name and the frequency that the boxes show.
        Adif1.freq = NewFREQ
        Adif1.mode = NewMODE

        ' The remaining fields are copied after the conversion, including NewHRDLOG_QSL_SENT.
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status
        NewHRDLOG_QSL_SENT = Adif1.hrdlog_qsl_sent

    End Sub

    ''' <summary>
    ''' Parses a record with the same semicolon layout as logANAmshv and fills the 7-numbered call,
    ''' date and time fields, using a shorter mode-code table.
    ''' </summary>
    Private Sub logANAmshv2(s As String)

        Dim result(32) As String
        Dim ss As String = ";"

        Adif1.HisCall = ""
        Adif1.qso_date = ""
        Adif1.qso_date_off = ""
        Adif1.time_on = ""
        Adif1.time_off = ""
        Adif1.rst_sent = ""
        Adif1.rst_rcvd = ""
        Adif1.band = ""
        Adif1.freq = ""
        Adif1.mode = ""
        Adif1.submode = ""
        Adif1.gridsqure = ""
        Adif1.qsl_via = ""
        Adif1.name = ""
        Adif1.adif_qth = ""
        Adif1.adif_address = ""
        Adif1.comment = ""
        Adif1.notes = ""
        Adif1.qslmsg = ""
        Adif1.prop_mode = ""
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        Adif1.station_callsign = ""
        Adif1.my_gridsqure = ""
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""
        Adif1.hrdlog_qsl_sent = ""

        result = s.Split(ss)
        ' The field order, the duplicate use of result(11) and the need for at least 13 fields
        ' match logANAmshv.
        Adif1.setAdif(result(4), result(0), result(2), result(1), result(3), result(6), result(7), result(9), result(10), result(5), "", result(8), "", "", "", result(11), "", result(11), result(12), "", "", "", "", "", "", "", "")
        Adif1.HisCall = result(4)
        Adif1.qso_date = result(0)
        Adif1.qso_date_off = result(2)
        Adif1.time_on = result(1)
        Adif1.time_off = result(3)
        Adif1.rst_sent = result(6)
        Adif1.rst_rcvd = result(7)
        Adif1.band = result(9)
        Adif1.freq = result(10)
        Adif1.mode = result(5)
        Adif1.submode = ""
        Adif1.gridsqure = result(8)
        Adif1.qsl_via = ""
        Adif1.name = ""
        Adif1.adif_qth = ""
        Adif1.adif_address = ""
        Adif1.comment = result(11)
        Adif1.notes = ""
        Adif1.qslmsg = result(11)
        Adif1.prop_mode = result(12)
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        Adif1.station_callsign = ""
        Adif1.my_gridsqure = ""
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""
        Adif1.hrdlog_qsl_sent = ""

        ' The end-time and four-character time rules match logANAmshv, and both run before the
        ' 7-numbered fields are copied.
        If checkEnd = True And Adif1.qso_date_off <> "" And Adif1.time_off <> "" Then
            Adif1.qso_date = Adif1.qso_date_off
            Adif1.time_on = Adif1.time_off
        End If

        If checkUseS = False And Adif1.time_on.Length >= 4 And Adif1.time_off.Length >= 4 Then
            Adif1.time_on = Adif1.time_on.Substring(0, 4)
            Adif1.time_off = Adif1.time_off.Substring(0, 4)
        End If

        NewCALL7 = Adif1.HisCall
        NewQSO_DATE7 = Adif1.qso_date
        NewQSO_DATE_OFF7 = Adif1.qso_date_off
        NewTIME_ON7 = Adif1.time_on
        NewTIME_OFF7 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq

        ' The padding and decimal-point rule is the same as in logANAmshv, and it applies only
        ' while TextBox6 is yellow.
        If TextBox6.BackColor = Color.Yellow Then
            If checkFcnv = True Then
                Dim fa As Integer = Adif1.freq.Length
                Select Case fa
                    Case 0
                        NewFREQ = "0.000"
                    Case 1
                        NewFREQ = "0.00" & Adif1.freq
                    Case 2
                        NewFREQ = "0.0" & Adif1.freq
                    Case 3
                        NewFREQ = "0." & Adif1.freq
                    Case Is > 3
                        NewFREQ = Adif1.freq.Insert((fa - 3), ".")
                End Select
            Else
                NewFREQ = Adif1.freq
            End If
        End If


        NewMODE = Adif1.mode

        If TextBox7.BackColor = Color.Yellow Then
            ' This table stops at code 22. Codes 23 to 28, which logANAmshv names, give an empty
            ' mode here.
            Select Case Adif1.mode
                Case 10
                    NewMODE = "JTMS"
                Case 11
                    NewMODE = "FSK441"
                Case 12
                    NewMODE = "ISCAT-A"
                Case 13
                    NewMODE = "ISCAT-B"
                Case 14
                    NewMODE = "JT6M"
                Case 15
                    NewMODE = "FSK315"
                Case 17
                    NewMODE = "MSK144"
                Case 18
                    NewMODE = "JT65A"
                Case 19
                    NewMODE = "JT65B"
                Case 20
                    NewMODE = "JT65C"
                Case 21
                    NewMODE = "PI4"
                Case 22
                    NewMODE = "FT8"
                Case Else
                    NewMODE = ""
            End Select
        End If
        ' The ADIF carries the mode name and the frequency that the boxes show.
        Adif1.freq = NewFREQ
        Adif1.mode = NewMODE

        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status
        NewHRDLOG_QSL_SENT = Adif1.hrdlog_qsl_sent

    End Sub

    ''' <summary>
    ''' Walks the line buffer str from the newest entry (index buffSize - 1) back towards index 0.
    ''' TextBox4 is filled from this station's "Transmitting:" lines and TextBox5 from decoded lines
    ''' sent by the TextBox1 call to MyCall. The scan stops once both boxes have text or the buffer
    ''' is used up, and timeSet receives each matching line.
    ''' </summary>
    Private Sub logANAwsjt()
        Dim i As Integer = buffSize
        Dim k As Integer = 0

        Dim result(256) As String
        Dim s As String = " "

        ' Both boxes are emptied so the loop condition can tell when both reports have been found.
        TextBox4.Text = String.Empty
        TextBox5.Text = String.Empty

        While k < i And (TextBox4.Text = String.Empty Or TextBox5.Text = String.Empty)

            ' Only lines longer than 66 characters are examined. The Mid offsets below are 1-based
            ' character columns.
            If Len(str(i - 1 - k)) > 66 Then

                ' A "/" in column 14 excludes the line from every check below.
                If Mid(str(i - 1 - k), 14, 1) <> "/" Then
                    ' The 13-character text "Transmitting:" starting at column 9 marks this
                    ' station's own transmission, and the message text starts at column 31.
                    If Mid(str(i - 1 - k), 9, 13) = "Transmitting:" Then
                        ' A transmitted message starting with "RO" records "O" as the sent report.
                        If Mid(str(i - 1 - k), 31, 2) = "RO" Then
                            TextBox4.Text = "O"
                            timeSet(str(i - 1 - k))
                        End If

                        ' Up to 40 characters of the message are split on spaces. The first word
                        ' must be the TextBox1 call and the second must be MyCall.
                        result = Mid(str(i - 1 - k), 31, 40).Split(s)

                        If result(0) = TextBox1.Text Then
                            If result(1) = MyCall Then

                                ' The leading R is dropped, so "R-12" becomes "-12".
                                If Mid(result(2), 1, 2) = "R-" Then
                                    TextBox4.Text = Mid(result(2), 2, Len(result(2)) - 1)
                                    timeSet(str(i - 1 - k))
                                End If

                                ' A report starting with "-", such as "-12", is taken unchanged.
                                If Mid(result(2), 1, 1) = "-" Then
                                    TextBox4.Text = result(2)
                                    timeSet(str(i - 1 - k))
                                End If

                                ' Reading result(3) needs at least four space-separated words in
                                ' the message.
                                If result(3) = "OOO" Then
                                    TextBox4.Text = result(3)
                                    timeSet(str(i - 1 - k))
                                End If

                            End If
                        End If

                    End If

                    ' A "*" in column 29 marks a decoded line whose message starts at column 36.
                    ' It is accepted only when it is addressed to MyCall from the TextBox1 call.
                    If Mid(str(i - 1 - k), 29, 1) = "*" Then
                        result = Mid(str(i - 1 - k), 36, 25).Split(s)
                        If result(0) = MyCall Then
                            If result(1) = TextBox1.Text Then
                                ' Same R stripping as for TextBox4, so "R-07" is stored as "-07".
                                If Mid(result(2), 1, 2) = "R-" Then
                                    TextBox5.Text = Mid(result(2), 2, Len(result(2)) - 1)
                                    timeSet(str(i - 1 - k))
                                End If
                                If Mid(result(2), 1, 1) = "-" Then
                                    TextBox5.Text = result(2)
                                    timeSet(str(i - 1 - k))
                                End If
                            End If
                        End If

                    End If

                    ' A "#" in column 29 is only checked for "OOO" as the fourth word, again only
                    ' from the TextBox1 call to MyCall.
                    If Mid(str(i - 1 - k), 29, 1) = "#" Then
                        result = Mid(str(i - 1 - k), 36, 25).Split(s)
                        If result(0) = MyCall Then
                            If result(1) = TextBox1.Text Then
                                If result(3) = "OOO" Then
                                    TextBox5.Text = result(3)
                                    timeSet(str(i - 1 - k))
                                End If
                            End If
                        End If

                    End If

                    ' This check runs for every line that reaches it, including "Transmitting:"
                    ' lines, so a transmitted "RO" sets both TextBox4 and TextBox5 to "O".
                    If Mid(str(i - 1 - k), 31, 2) = "RO" Then
                        TextBox5.Text = "O"
                        timeSet(str(i - 1 - k))
                    End If

                End If
            End If

            ' Until both boxes have text, older lines can still overwrite a box that is already
            ' set, and timeSet runs again for each such match.
            k = k + 1
        End While

    End Sub

    ''' <summary>
    ''' Same copy as logANAjs8call, but into the 3-numbered call, date and time fields.
    ''' </summary>
    Private Sub logANAwsjtx(s As String)

        logANA(s)

        NewCALL3 = Adif1.HisCall
        NewQSO_DATE3 = Adif1.qso_date
        NewQSO_DATE_OFF3 = Adif1.qso_date_off
        NewTIME_ON3 = Adif1.time_on
        NewTIME_OFF3 = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq
        NewMODE = Adif1.mode
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status

    End Sub

    ''' <summary>
    ''' Builds an upload document: an adif_ver header field in the tag:length form, then the
    ''' end-of-header tag, then UploadAdifData unchanged. For example, a five-character adif_ver
    ''' gives &lt;adif_ver:5&gt; followed by that value and &lt;eoh&gt;.
    ''' </summary>
    Private Function lotwMakeAdif() As String

        Dim OutAdifdata As String
        OutAdifdata = "<adif_ver:" & Len(adif_ver).ToString & ">" & adif_ver & "<eoh>" & UploadAdifData

        Return OutAdifdata

    End Function

End Class
