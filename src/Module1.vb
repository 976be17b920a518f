''' <summary>
''' Holds the program's process-wide state as public module fields, plus declarations for five
''' native routines. Because a VB module is shared, each field has one copy that any code reaches by
''' its bare name, and it starts at zero, Nothing or empty slots until code assigns it. Nothing here
''' locks access to these fields. The fixed arrays give one slot per index from 0 to their upper
''' bound, and the native routines exchange values only through ByRef Integer and Double arguments.
''' </summary>
Module Module1
    Public giasettato As Integer
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until ReDim or an assignment gives it elements,
    ''' and indexing it before then throws NullReferenceException.
    ''' </summary>
    Public generale() As String
    Public variabilelingua As String
    Public nomefera As String
    Public ciao As String
    Public nomea As String
    Public contarisposte As Double
    Public risultatoniosh As String
    Public risultatoocrad As String
    Public risultatoocras As String
    Public risultatosit As String
    Public risultatolm As String
    Public risultatoru As String
    Public risultatoha As String
    Public ncontrolli1 As Integer
    ''' <summary>
    ''' All six names share the single As Object clause, so each is a late-bound Object that starts
    ''' as Nothing.
    ''' </summary>
    Public rfa, rfb, rfc, rfd, rfe, rff As Object
    Public nomefileimg As String
    ''' <summary>
    ''' Every parameter is ByRef, so the native routine receives each variable's address and may
    ''' write back to any of them. As a Sub it returns nothing else, so results reach the caller
    ''' only through these arguments. SetLastError saves the Win32 error after the call for
    ''' Marshal.GetLastWin32Error, and ExactSpelling stops the runtime from also trying A or W
    ''' suffixed entry names.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("rula.dll", EntryPoint:="rulax", ExactSpelling:=True, SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Public Sub rulax(ByRef ia1 As Integer, ByRef ia2 As Integer, ByRef ia3 As Integer, ByRef ia4 As Integer, ByRef ia5 As Integer, ByRef ia6 As Integer, ByRef ia7 As Integer, _
      ByRef ia8 As Integer, ByRef ia9 As Integer, ByRef ia10 As Integer, ByRef ia11 As Integer, ByRef ib1 As Integer, ByRef ib2 As Integer, ByRef ib3 As Integer, _
    ByRef ib4 As Integer, ByRef ib5 As Integer, ByRef ib6 As Integer, ByRef ic1 As Integer, ByRef ic2 As Integer, ByRef ic3 As Integer, ByRef IRULA As Integer, ByRef IERRORE As Integer)
    End Sub
    ''' <summary>
    ''' Uses the same marshalling pattern as rulax, passing Double and Integer arguments by address
    ''' so any output lands in the caller's variables. The DLL is loaded at the first call, so a
    ''' missing file throws DllNotFoundException then rather than at startup.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("hal.dll", EntryPoint:="hal", ExactSpelling:=True, SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Public Sub hal(ByRef npf As Double, ByRef ha As Double, ByRef ratio As Double, ByRef ires As Integer)
    End Sub
    <System.Runtime.InteropServices.DllImport("si.dll", EntryPoint:="si", ExactSpelling:=True, SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Public Sub si(ByRef s1 As Integer, ByRef s2 As Integer, ByRef s3 As Integer, ByRef s4 As Integer, ByRef s5 As Integer, ByRef s6 As Integer, ByRef s7 As Integer, _
    ByRef s8 As Double, ByRef dis As Double)
    End Sub
    <System.Runtime.InteropServices.DllImport("niosh.dll", EntryPoint:="niosh", ExactSpelling:=True, SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Public Sub niosh(ByRef ise As Integer, ByRef n04 As Integer, ByRef n05 As Integer, ByRef n06 As Integer, ByRef n07 As Integer, ByRef n08 As Double, ByRef n09 As Integer, _
    ByRef n17 As Integer, ByRef n18 As Integer, ByRef dis As Double)
    End Sub
    <System.Runtime.InteropServices.DllImport("lm.dll", EntryPoint:="lm", ExactSpelling:=True, SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)> _
    Public Sub lm(ByRef ise As Integer, ByRef idist As Integer, ByRef difi As Double, ByRef difm As Double, ByRef ireq As Integer, ByRef ialt As Integer, _
 ByRef ispinta As Integer, ByRef dlm As Double, ByRef IERRORE As Integer)
    End Sub
    ''' <summary>
    ''' Bounds are upper indexes, so this holds 101 by 101 elements, indexed 0 to 100 in each
    ''' dimension.
    ''' </summary>
    Public attiva(100, 100) As Integer
    ''' <summary>
    ''' 101 cubed is 1,030,301 Integers, about 4 MB, allocated once when the module initializes,
    ''' whether or not any slot is used.
    ''' </summary>
    Public attiva1(100, 100, 100) As Integer
    ''' <summary>
    ''' Holds 1001 slots, each Nothing until a TreeNode is stored, so reading members through an
    ''' unfilled slot throws NullReferenceException.
    ''' </summary>
    Public a(1000) As TreeNode
    Public contrnuovaazione As Integer
    Public nomeim As String
    Public nomeaz As String
    Public selsposta As Integer
    Public ciclochiuso As Integer
    Public mostra7 As Integer
    Public comandaf As Integer
    Public formazioni As Integer, ncicli As Integer, stosumetodi As Integer
    ''' <summary>
    ''' The single As Integer clause types all three names, not only the last.
    ''' </summary>
    Public esistono, apertura, idnio As Integer
    Public zzz As Object
    Public riapertura As Integer
    Public valoreesempio As String
    Public vengoda As Integer
    Public via As Integer
    Public dacaricare As Integer
    Public ricarica As Integer
    Public numero7 As Integer
    Public numero8 As Integer
    Public numero9 As Integer
    Public numero10 As Integer
    Public numero13 As Integer
    Public numero18 As Integer
    Public comandapuls As Integer
    Public diretto As Integer
    Public particolare As Integer
    Public nicb1 As Integer
    Public nicb2 As Integer
    Public nicb3 As Integer
    Public nicb4 As Integer
    Public nicb5 As Integer
    Public nicb6 As Integer
    Public nicb14 As Integer
    Public nitb15 As Integer
    Public azionecorrente As Integer
    ''' <summary>
    ''' The per-task arrays share the 0 to 1000 index range. An index above 1000 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public sostanzep(1000) As Double
    Public contasostanzep(1000) As Double
    Public ergopo(1000) As Double
    Public contaergopo(1000) As Double
    Public verificaniosh(1000) As Integer
    Public verificastrain(1000) As Integer
    Public dpi(1000) As Double
    Public contadpi(1000) As Double
    Public motivoniosh(1000) As String
    Public motivostrain(1000) As String
    Public risultatoverifica(1000) As Integer
    Public risultatoverifica1(1000) As Integer
    Public azea(1000) As Double
    Public contaazea(1000) As Double
    Public fisica(1000) As Double
    Public contafisica(1000) As Double
    Public azorgese(1000) As Double
    Public azorgdpi(1000) As Double
    Public azorg(1000) As Double
    Public contaazorg(1000) As Double
    Public contaazorgdpi(1000) As Double
    Public contaazorgese(1000) As Double
    Public ocrasi(1000) As Integer
    Public sindexsi(1000) As Integer
    Public halsi(1000) As Integer
    Public rulasi(1000) As Integer
    Public nioshattivo(1000) As Integer
    Public lmattivo(1000) As Integer
    Public spinta As Integer
    ''' <summary>
    ''' Stays Nothing until assigned, so reading its Length before then throws
    ''' NullReferenceException.
    ''' </summary>
    Public bytearray As Byte()
    Public ncontrolli2 As Integer
    Public ncontrolli3 As Integer
    Public ncontrolli4 As Integer
    Public cicli As Integer
    Public rcarica As Integer
End Module
