' Shared helpers for the rest of the program: reading an order-number length from a text file,
' zero-padding numbers into fixed-width text, building SQL insert statements for the detalle table
' with single quotes doubled, splitting a store count into groups of four, appending to a daily
' error log, reading config settings, opening addresses and filling a proxy credential. State
' lives in module fields, and cProxy must be filled before CredencialesProxy copies it into cr.
' The legacy file calls use fixed channel numbers, so opening a number that is already open raises
' an error.
Option Strict Off
Option Explicit On 


Imports System.Net

''' <summary>
''' Result of Leercontenidodearchivo: Status is True only when the whole file was read, and on
''' failure DescErr carries the exception message.
''' </summary>
Public Class oFile_Type
    Public Status As Boolean
    Public DescErr As String
    Public Contenido As String
End Class
Public Class cred_type
    Public usuario As String
    Public nombre As String
    Public statusCred As Boolean
    Public Errorcred As Boolean
End Class

''' <summary>
''' Proxy settings kept as plain strings; CredencialesProxy copies dominio, usuario and passs into
''' the shared credential cr.
''' </summary>
Public Class proxy
    Public usar As String
    Public servidor As String
    Public puerto As String
    Public usuario As String
    Public passs As String
    Public dominio As String

End Class
Public Class cant_productos
    Public sku_det As New ArrayList
    Public sku_dist As New ArrayList
    Public SkuDet_Tot As Double
    Public Limite_Mayor As Double

    Public sku_det_f As New ArrayList
    Public sku_dist_f As New ArrayList
    Public SkuDet_Tot_f As Double

End Class

Module formulas
    Public bandera_distribucion As Boolean
    ''' <summary>
    ''' Module-level instances are created once when the module is first used and are shared by
    ''' every caller.
    ''' </summary>
    Public CSku_det As New cant_productos
    Public cProxy As New proxy
    ''' <summary>
    ''' Stays empty until CredencialesProxy copies the proxy fields into it.
    ''' </summary>
    Public cr As New System.Net.NetworkCredential
    ''' <summary>
    ''' Returns the number on the last line of formato_OC.txt in the startup folder, or 10 when the
    ''' file is missing, unreadable or the line is not numeric.
    ''' </summary>
    Public Function Leer_long_OC() As Integer
        Dim cadena As String
        Dim default_long As Integer = 10
        Dim resultado As Integer
        Try
            If Not System.IO.File.Exists(Application.StartupPath & "\formato_OC.txt") Then
                resultado = default_long
                Exit Try
            End If

            FileOpen(11, Application.StartupPath & "\formato_OC.txt", OpenMode.Input)
            ' Each pass overwrites cadena, so only the last line survives.
            While Not EOF(11)
                cadena = LineInput(11)
            End While
            FileClose(11)
            ' A last line of " 12 " gives 12. An empty file leaves cadena as Nothing, which trims
            ' to a non-numeric value and falls back to 10.
            If Not IsNumeric(Trim(cadena)) Then
                cadena = default_long
            End If
            resultado = CInt(cadena)
        Catch ex As Exception
            FileClose(1)
            resultado = default_long

        End Try
        Leer_long_OC = resultado
    End Function
    ''' <summary>
    ''' Returns the first line of the file at pruta, or an empty string when the file does not
    ''' exist.
    ''' </summary>
    Public Function buscandoUP(ByVal pruta As String) As String
        If System.IO.File.Exists(pruta) Then
            FileOpen(1, pruta, OpenMode.Input)
            Try
                buscandoUP = LineInput(1)
            Finally
                FileClose(1)
            End Try
        Else
            buscandoUP = ""
        End If
    End Function

    Public Sub CreaEstaCarpeta(ByVal Ruta As String)
        Try
            If Not System.IO.File.Exists(Ruta) Then
                MkDir(Ruta)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' True only for a non-empty string whose every character is an ASCII letter or a digit, so
    ''' "ab1" passes and "a-b" fails.
    ''' </summary>
    Public Function Alfanumerico(ByVal strItem As String) As Boolean
        Dim tr
        If Len(strItem) <= 0 Then
            Return False
        End If


        For tr = 1 To Len(strItem)
            Dim ca = LCase(Mid(strItem, tr, 1))
            If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", ca) <= 0 And Not IsNumeric(ca) Then
                Return False
            End If
        Next

        If Left(strItem, 1) = "." Or Right(strItem, 1) = "." Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Zero-pads txt to a total width lng with dec decimals. For example, Formato("12.5", 8, 2)
    ''' makes lng 5, the fraction "50" and the integer part "00012", which gives "00012.50". With
    ''' empty txt and values 6 and 2 the result is "000.00". Each part draws from the 40-zero
    ''' blanco, so no part grows wider than 40.
    ''' </summary>
    Public Function Formato(ByVal txt As String, ByVal lng As Integer, ByVal dec As Integer) As String
        Dim blanco As String = "0000000000000000000000000000000000000000"
        Dim de, en, re As String

        Select Case txt
            Case Is = ""
                If dec > 0 Then
                    ' One extra position is reserved for the decimal point so the full result
                    ' keeps width lng.
                    lng = lng - (dec + 1)
                    de = Left(blanco, dec)
                    en = Left(blanco, lng)
                    re = en & "." & de
                Else
                    en = Left(blanco, lng)
                    re = en
                End If
            Case Else
                Dim n1, n2 As String
                If InStr(txt, ".") > 0 Then
                    Dim v = Split(txt, ".")
                    n1 = v(0)
                    n2 = v(1)
                Else
                    n1 = txt
                    n2 = ""
                End If
                If dec > 0 Then
                    lng = lng - (dec + 1)
                    ' Zeros pad the fraction on the right, and extra decimals are cut, so "345"
                    ' with dec 2 becomes "34".
                    de = Left(n2 & blanco, dec)
                    ' Right keeps the low-order digits, so an integer part wider than lng loses
                    ' its leading digits: "123456" at width 5 becomes "23456".
                    en = Right(blanco & n1, lng)
                    re = en & "." & de
                Else
                    en = Right(blanco & n1, lng)
                    re = en
                End If
        End Select
        Formato = re
    End Function
    ''' <summary>
    ''' Reads the whole file as text and reports the outcome in an oFile_Type instead of throwing.
    ''' </summary>
    Public Function Leercontenidodearchivo(ByVal RutaArchivo As String) As oFile_Type
        Dim Contenido As String = ""
        Dim respuesta As New oFile_Type
        Dim fs As System.IO.FileStream
        Dim sReader As System.IO.StreamReader
        Try
            respuesta.Status = False
            respuesta.DescErr = ""
            respuesta.Contenido = ""
            fs = New System.IO.FileStream(RutaArchivo, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            sReader = New System.IO.StreamReader(fs)
            Contenido = sReader.ReadToEnd()
            sReader.Close()
            respuesta.Status = True
            respuesta.DescErr = ""
            respuesta.Contenido = Contenido
            Return respuesta
        Catch ex As Exception
            respuesta.Status = False
            respuesta.DescErr = ex.Message
            respuesta.Contenido = Contenido
            Return respuesta
        End Try
    End Function

    ''' <summary>
    ''' True when the store total splits exactly into groups of four.
    ''' </summary>
    Public Function GruposCompletos(ByVal total As Integer) As Boolean
        Return total Mod 4 = 0
    End Function
    ''' <summary>
    ''' Number of groups of four. With bandera set it rounds down; otherwise it takes the text
    ''' before the point and adds one, so 10 stores give 2.5, then "2", then 3.
    ''' </summary>
    Public Function NG(ByVal ntiendas As Integer, ByVal bandera As Boolean) As Integer
        Dim a As Double
        Dim nc1() As Object
        a = ntiendas / 4
        If bandera Then
            NG = Int(a)
        Else
            nc1 = Split(a, ".")
            a = nc1(0) + 1
            NG = Int(a)
        End If
    End Function
    ''' <summary>
    ''' Stores left over after the full groups of four.
    ''' </summary>
    Public Function sobran(ByVal total As Integer) As Integer
        Return total Mod 4
    End Function

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Public Function EscaparSql(ByVal texto As String) As String
        EscaparSql = Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Builds one insert for a detalle row with up to four store and quantity pairs, and each value
    ''' is escaped and quoted as text.
    ''' </summary>
    Public Function generando_detalle(ByVal oc As String, ByVal SKU As String, ByVal estilo As String, ByVal Cant_SKU As String, ByVal Costo_Unitario As String, ByVal Costo_Extendido As String, ByVal Tienda As String, ByVal Cant_Tienda As String, ByVal Tienda1 As String, ByVal Cant_Tienda1 As String, ByVal Tienda2 As String, ByVal Cant_Tienda2 As String, ByVal Tienda3 As String, ByVal Cant_Tienda3 As String, ByVal x1 As Integer, ByVal cliente As String) As String
        generando_detalle = "insert into detalle (id,SKU,estilo,Cant_SKU,Costo_Unitario,Costo_Extendido,Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,Tienda2,Cant_Tienda2,Tienda3,Cant_Tienda3,Cliente) values ('" & EscaparSql(oc) & "','" & EscaparSql(SKU) & "','" & EscaparSql(estilo) & "' ,'" & EscaparSql(Cant_SKU) & "','" & EscaparSql(Costo_Unitario) & " ','" & EscaparSql(Costo_Extendido) & "','" & EscaparSql(Tienda) & "','" & EscaparSql(Cant_Tienda) & "','" & EscaparSql(Tienda1) & "','" & EscaparSql(Cant_Tienda1) & "','" & EscaparSql(Tienda2) & "','" & EscaparSql(Cant_Tienda2) & "','" & EscaparSql(Tienda3) & "','" & EscaparSql(Cant_Tienda3) & "','" & EscaparSql(cliente) & "')"
    End Function
    Public Function generando_detalle1(ByVal oc As String, ByVal SKU As String, ByVal estilo As String, ByVal Cant_SKU As String, ByVal Costo_Unitario As String, ByVal Costo_Extendido As String, ByVal x1 As Integer, ByVal ncliente As String) As String
        ' An empty style is stored as the literal "SKU".
        If estilo = "" Then
            estilo = "SKU"
        End If

        generando_detalle1 = "insert into detalle (id,SKU,estilo,Cant_SKU,Costo_Unitario,Costo_Extendido,cliente) values ('" & EscaparSql(oc) & "','" & EscaparSql(SKU) & "','" & EscaparSql(estilo) & "' ,'" & EscaparSql(Cant_SKU) & "','" & EscaparSql(Costo_Unitario) & " ','" & EscaparSql(Costo_Extendido) & "','" & EscaparSql(ncliente) & "')"
    End Function
    ''' <summary>
    ''' Appends a line stamped with the current time to a ddMMyyyy.err file in the startup folder,
    ''' so each day gets its own log.
    ''' </summary>
    Public Sub EscribirErr(ByVal txt)
        Dim f As String = Format(Now, "ddMMyyyy") & ".err"
        FileOpen(20, Application.StartupPath & "\" & f, OpenMode.Append)

        PrintLine(20, CStr(Now) & ", " & txt)

        FileClose(20)
    End Sub

    ''' <summary>
    ''' A value of appSettings in the program's config file, or omision when the key is absent.
    ''' The file is opened directly: once a web service client exists, Mono may answer
    ''' ConfigurationManager.AppSettings from another file.
    ''' </summary>
    Public Function Ajuste(ByVal clave As String, ByVal omision As String) As String
        Dim elemento As System.Configuration.KeyValueConfigurationElement = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings(clave)
        If elemento Is Nothing Then Return omision
        Return elemento.Value
    End Function

    ''' <summary>
    ''' Opens an address in the browser. Mono's shell execute cannot open a URL on Linux, so there
    ''' the address is handed to xdg-open.
    ''' </summary>
    Public Sub AbrirDireccion(ByVal url As String)
        Try
            Process.Start(url)
        Catch ex As System.ComponentModel.Win32Exception
            Process.Start("xdg-open", url)
        End Try
    End Sub

    ''' <summary>
    ''' Call after cProxy is filled. It copies the proxy identity into cr so later network calls can
    ''' use it.
    ''' </summary>
    Public Sub CredencialesProxy()
        cr.Domain = cProxy.dominio
        cr.UserName = cProxy.usuario
        cr.Password = cProxy.passs

    End Sub

End Module
