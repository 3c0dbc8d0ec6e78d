' Holds, inside Form1, a private value type for one contact record's ADIF fields, all kept as
' strings, and the Win32 COPYDATASTRUCT layout used with WM_COPYDATA messages. An Adif is filled
' in one call to setAdif, which copies its 27 arguments into the fields in a fixed order.
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'ADIF構造体定義
    Private Structure Adif
        'ADIF項目にセット
        Public Sub setAdif(ByVal setVal1 As String, ByVal setVal2 As String, ByVal setVal3 As String, ByVal setVal4 As String,
                            ByVal setVal5 As String, ByVal setVal6 As String, ByVal setVal7 As String, ByVal setVal8 As String,
                            ByVal setVal9 As String, ByVal setVal10 As String, ByVal setVal11 As String, ByVal setVal12 As String,
                            ByVal setVal13 As String, ByVal setVal14 As String, ByVal setVal15 As String, ByVal setVal16 As String,
                            ByVal setVal17 As String, ByVal setVal18 As String, ByVal setVal19 As String, ByVal setVal20 As String,
                            ByVal setVal21 As String, ByVal setVal22 As String, ByVal setVal23 As String, ByVal setVal24 As String,
                            ByVal setVal25 As String, ByVal setVal26 As String, ByVal setVal27 As String)
            ' Arguments are matched to fields only by position: setVal1 goes to HisCall and
            ' setVal27 to hrdlog_qsl_sent. Every parameter is a String, so passing two values in
            ' the wrong order still compiles and silently stores them in the wrong fields.
            HisCall = setVal1
            qso_date = setVal2
            qso_date_off = setVal3
            time_on = setVal4
            time_off = setVal5
            rst_sent = setVal6
            rst_rcvd = setVal7
            band = setVal8
            freq = setVal9
            mode = setVal10
            submode = setVal11
            gridsqure = setVal12
            qsl_via = setVal13
            name = setVal14
            adif_qth = setVal15
            comment = setVal16
            notes = setVal17
            qslmsg = setVal18
            prop_mode = setVal19
            tx_pwr = setVal20
            adif_operator = setVal21
            station_callsign = setVal22
            my_gridsqure = setVal23
            eqsl_qsl_sent = setVal24
            lotw_qsl_sent = setVal25
            clublog_qso_upload_status = setVal26
            hrdlog_qsl_sent = setVal27
        End Sub

        ''' <summary>
        ''' The fields are public and unchecked. Each one keeps exactly the string it was given,
        ''' including Nothing. Because Adif is a Structure, assigning it to another variable copies
        ''' all 27 fields.
        ''' </summary>
        Public HisCall As String
        Public qso_date As String
        Public qso_date_off As String
        Public time_on As String
        Public time_off As String
        Public rst_sent As String
        Public rst_rcvd As String
        Public band As String
        Public freq As String
        Public mode As String
        Public submode As String
        Public gridsqure As String
        Public qsl_via As String
        Public name As String
        Public adif_qth As String
        Public comment As String
        Public notes As String
        Public qslmsg As String
        Public prop_mode As String
        Public tx_pwr As String
        Public adif_operator As String
        Public station_callsign As String
        Public my_gridsqure As String
        Public eqsl_qsl_sent As String
        Public lotw_qsl_sent As String
        Public clublog_qso_upload_status As String
        Public hrdlog_qsl_sent As String
    End Structure

    ''' <summary>
    ''' Used with WM_COPYDATA. The field order and sizes must match the Win32 COPYDATASTRUCT layout
    ''' (dwData is pointer-sized), and cbData is the size in bytes of the data lpData points to.
    ''' </summary>
    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        ''' <summary>
        ''' No StructLayout CharSet is declared, so .NET's default marshalling passes this String as
        ''' a pointer to an ANSI buffer. cbData should therefore count ANSI bytes.
        ''' </summary>
        Public lpData As String
    End Structure


End Class
