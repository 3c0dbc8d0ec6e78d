Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a three-letter code from the eQSL, LOTW and ClubLog flags held in QslLetters1 and
    ''' shows it in TextBox10. Only the first two letters depend on the flags. The third is always
    ''' the third character of defaultQslLetters, so defaultQslLetters needs at least three
    ''' characters or Substring(2, 1) throws.
    ''' </summary>
    Private Sub setQslLetters()

        'define name of the QSL letter variable
        Dim newQsllethers As String = "   "

        'first let's look if there is a user-defined letter for particular QSL service. If not, put defaut per the standart
        If eqslVerifyLetter = noRecordIfThisSets Then QslLetters1.eqslMember = "0"
        ' These lines only ever clear a flag to "0". A service whose letter differs from
        ' noRecordIfThisSets keeps whatever flag QslLetters1 already holds, so the key below
        ' depends on values set before this runs.
        If eqslVerifyAgLetter = noRecordIfThisSets Then QslLetters1.eqslAgMember = "0"
        If eqslUploadLetter = noRecordIfThisSets Then QslLetters1.eqslUpload = "0"

        ' LOTW has two digits, active user then upload, and they sit in the middle group of the
        ' key.
        If lotwVerifyLetter = noRecordIfThisSets Then QslLetters1.lotwActiveUser = "0"
        If lotwUploadLetter = noRecordIfThisSets Then QslLetters1.lotwUpload = "0"

        ' ClubLog has two digits, log search membership then upload, and they sit in the last
        ' group of the key.
        If clublogLogSearchLetter = noRecordIfThisSets Then QslLetters1.clublogActiveUser = "0"
        If clublogUploadLetter = noRecordIfThisSets Then QslLetters1.clublogUpload = "0"

        'build Qsl letter template. it should read 'YYY-XX-ZZ', where
        'YYY are three possible steps for eqSL, 
        'XX - two possible steps for lotw (verification or not only, because no uplods when not verifies),
        'ZZ are two possible steps for ClubLog (one for verification, second for upload)
        Dim whatQslRecordLookLike As String = QslLetters1.eqslMember + QslLetters1.eqslAgMember + QslLetters1.eqslUpload + "-" + QslLetters1.lotwActiveUser + QslLetters1.lotwUpload + "-" +
            QslLetters1.clublogActiveUser + QslLetters1.clublogUpload

        ' The key is matched as exact text, so every flag must be exactly "0" or "1". Any other
        ' value, or a flag of a different length, shifts the key and it ends up in Case Else.
        ' Example: eQSL member, LOTW active and uploading, no ClubLog gives "100-11-00", which
        ' yields WeblogMembershipLetter, then lotwUploadLetter, then the third default letter.
        Select Case whatQslRecordLookLike
            ' With no membership and no upload digit set, the result is just the first three
            ' characters of defaultQslLetters.
            Case "000-00-00"
                newQsllethers = defaultQslLetters.Substring(0, 1) + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            ' First letter rule across the table. With no membership digit set (positions 1, 2, 5,
            ' 8), it is the first default letter. With exactly one set, it is that service's own
            ' letter: eqslVerifyLetter, eqslVerifyAgLetter, lotwVerifyLetter or
            ' clublogLogSearchLetter. With two or more set, it is WeblogMembershipLetter.
            Case "100-00-00" '  they are in club not laoded anything and all logs are qsl'ed or eqsl'ed
                newQsllethers = eqslVerifyLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "010-00-00" ' they are in club not laoded anything and all logs are qsl'ed and eqsl'ed
                newQsllethers = eqslVerifyAgLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "000-10-00" ' they are in club not laoded anything and all logs are lotw'ed and eqsl'ed
                newQsllethers = lotwVerifyLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            ' Two memberships here (eQSL and LOTW), so the first letter becomes
            ' WeblogMembershipLetter rather than either service's own letter.
            Case "100-10-00" ' NOT VERIFIED QSL or EQSL. club log-ed for review only
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "010-10-00" ' VERIFIED QSL but no eQSL
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "000-00-10" ' they are in club not laoded anything and all logs are clublog-ed
                newQsllethers = clublogLogSearchLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "100-00-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "010-00-10"
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "000-10-10"
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "100-10-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)
            Case "010-10-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only
                newQsllethers = WeblogMembershipLetter + defaultQslLetters.Substring(1, 1) + defaultQslLetters.Substring(2, 1)

            ' This block has the eQSL upload digit set and no other upload. The second letter is
            ' eqslUploadLetter when an eQSL membership digit is set, otherwise
            ' eqslUploadNomemberLetter, even if LOTW or ClubLog membership is set.
            Case "001-00-00"
                newQsllethers = defaultQslLetters.Substring(0, 1) + eqslUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-00-00"
                newQsllethers = eqslVerifyLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-00-00"
                newQsllethers = eqslVerifyAgLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-10-00"
                newQsllethers = lotwVerifyLetter + eqslUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-10-00" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-10-00" ' they are in log not loaded anything to third party and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-00-10"
                newQsllethers = clublogLogSearchLetter + eqslUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-00-10" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-00-10" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-10-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to eQSL and LOTW
                newQsllethers = WeblogMembershipLetter + eqslUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-10-10" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-10-10" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + eqslUploadLetter + defaultQslLetters.Substring(2, 1)

            ' With only the LOTW upload digit set, the second letter is lotwUploadLetter when LOTW
            ' membership is set, otherwise WeblogUploadNomemberLetter. Once a second upload digit
            ' is also set, the choice moves to WeblogUploadLetter or WeblogUploadNomemberLetter
            ' row by row.
            Case "000-01-00"
                newQsllethers = defaultQslLetters.Substring(0, 1) + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "100-01-00"
                newQsllethers = eqslVerifyLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "010-01-00"
                newQsllethers = eqslVerifyAgLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "000-11-00" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = lotwVerifyLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-11-00" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-11-00" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "000-01-10"
                newQsllethers = clublogLogSearchLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "100-01-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to eQSL and LOTW
                newQsllethers = WeblogMembershipLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "010-01-10" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to eQSL and LOTW
                newQsllethers = WeblogMembershipLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "000-11-10" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-11-10" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-11-10" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + lotwUploadLetter + defaultQslLetters.Substring(2, 1)
            ' Two uploads (eQSL and LOTW) with no membership. No single service's upload letter is
            ' used; the generic no-member upload letter is.
            Case "001-01-00"
                newQsllethers = defaultQslLetters.Substring(0, 1) + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-01-00"
                newQsllethers = eqslVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-01-00"
                newQsllethers = eqslVerifyAgLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-11-00" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = lotwVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-11-00" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-11-00" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-01-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = clublogLogSearchLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-01-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-01-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-11-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-11-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-11-10" ' NOT VERIFIED QSL or EQSL.  club log-ed for review only and uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)

            ' With only the ClubLog upload digit set, the second letter is clublogUploadLetter
            ' when ClubLog membership is set, otherwise clublogUploadNomemberLetter. eQSL or LOTW
            ' membership alone does not change that.
            Case "000-00-01"
                newQsllethers = defaultQslLetters.Substring(0, 1) + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "100-00-01"
                newQsllethers = eqslVerifyLetter + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "010-00-01"
                newQsllethers = eqslVerifyAgLetter + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "000-10-01" ' they are in club not laoded anything and all logs are lotw'ed and eqsl'ed
                newQsllethers = lotwVerifyLetter + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "100-10-01" ' NOT VERIFIED QSL or EQSL. club log-ed for review
                newQsllethers = WeblogMembershipLetter + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "010-10-01" ' VERIFIED QSL but no eQSL
                newQsllethers = WeblogMembershipLetter + clublogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "000-00-11"
                newQsllethers = clublogLogSearchLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-00-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to clublog
                newQsllethers = WeblogMembershipLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-00-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to clublog
                newQsllethers = WeblogMembershipLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "000-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to clublog
                newQsllethers = WeblogMembershipLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to clublogl
                newQsllethers = WeblogMembershipLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to clublog
                newQsllethers = WeblogMembershipLetter + clublogUploadLetter + defaultQslLetters.Substring(2, 1)
            ' From here down, two or three upload digits are set. The second letter is one of the
            ' two Weblog upload letters. Which one is fixed per row, not by one simple rule, so
            ' check the exact row before changing a letter.
            Case "001-00-01"
                newQsllethers = defaultQslLetters.Substring(0, 1) + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-00-01"
                newQsllethers = eqslVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-00-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = eqslVerifyAgLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-10-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = lotwVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-10-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-10-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-00-11"
                newQsllethers = clublogLogSearchLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-00-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-00-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-10-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)

            ' LOTW and ClubLog uploads with no membership. Like the other multi-upload rows
            ' without membership, this gives WeblogUploadNomemberLetter.
            Case "000-01-01"
                newQsllethers = defaultQslLetters.Substring(0, 1) + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "100-01-01"
                newQsllethers = eqslVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-01-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = eqslVerifyAgLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "000-11-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = lotwVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-11-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-11-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "000-01-11"
                newQsllethers = clublogLogSearchLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-01-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-01-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "000-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "100-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "010-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)

            ' All three upload digits are set in this block. The second letter still follows the
            ' row, not a formula.
            Case "001-01-01"
                newQsllethers = defaultQslLetters.Substring(0, 1) + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-01-01"
                newQsllethers = eqslVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-01-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = eqslVerifyAgLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-11-01" ' they are in log, loaded to eq and logbk, and lotwed and all logs are qsl'ed or eqsl'ed
                newQsllethers = lotwVerifyLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-11-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-11-01" ' VERIFIED QSL or EQSL.  club log-ed certified so upload to logbk
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-01-11"
                ' ClubLog membership with all three uploads gives the no-member upload letter
                ' here, while nearby rows with a membership give WeblogUploadLetter.
                newQsllethers = clublogLogSearchLetter + WeblogUploadNomemberLetter + defaultQslLetters.Substring(2, 1)
            Case "101-01-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-01-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "001-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "101-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)
            Case "011-11-11" ' NOT VERIFIED QSL or EQSL. club log-ed for review only, but uploaded to all pages
                newQsllethers = WeblogMembershipLetter + WeblogUploadLetter + defaultQslLetters.Substring(2, 1)

            ' Reached for any key not listed above. That includes both eQSL membership digits set
            ' together ("11x"), all three eQSL digits set, or any non-"0"/"1" flag. Here the whole
            ' of defaultQslLetters is used as is, so its full length reaches the text box, not
            ' just three characters.
            Case Else
                newQsllethers = defaultQslLetters
        End Select
        ' Every branch assigns newQsllethers, so the three-space initial value never reaches the
        ' text box.
        TextBox10.Text = newQsllethers

    End Sub
End Class
