' Computes a position-weighted checksum of a file into SUMFI, or -1 if the file is missing, under
' 513 bytes or shorter than DF. Bytes from 512 up to DF (zero meaning the whole file) are added
' unweighted, and DF returns the file length.
Option Strict Off
Option Explicit On
Module ModulePROF
Public Sub SEMENA(ByVal FAIL As String, ByRef SUMFI As Integer, ByRef CUR As Short, ByRef DF As Integer)
	
	If Not My.Computer.FileSystem.FileExists(FAIL) Then
		SUMFI = - 1
		Exit Sub
	End If
	
	Dim PROFNEW() As Byte
	PROFNEW = My.Computer.FileSystem.ReadAllBytes(FAIL)
	
	Dim FIZLEN As Integer
	Dim I As Integer
	FIZLEN = PROFNEW.Length
	If FIZLEN < 513 Or DF > FIZLEN Then
		SUMFI = - 1
		Exit Sub
	End If
	SUMFI = 0
	If DF = 0 Then DF = FIZLEN
	' A nonzero CUR leaves bytes 18 and 19 out of the sum and returns them in CUR as a 15-bit
	' value.
	If CUR Then
		I = 1
		Do 
			SUMFI = CInt(SUMFI + PROFNEW(-1 + I) * I)
			I = I + 1
		Loop Until I > 18
		I = 21
		Do 
			SUMFI = CInt(SUMFI + PROFNEW(-1 + I) * I)
			I = I + 1
		Loop Until I > 32
		Dim CHIS As Integer
		CHIS = CInt(PROFNEW(18) + PROFNEW(19) * 256)
		If CHIS > 32767 Then CHIS = CHIS - 32768
		CUR = CShort(CHIS)
	Else
		I = 1
		Do 
			SUMFI = CInt(SUMFI + PROFNEW(-1 + I) * I)
			I = I + 1
		Loop Until I > 32
	End If
	I = 32
	Do 
		SUMFI = CInt(SUMFI + PROFNEW(-1 + I) * I)
		I = I + 1
	Loop Until I > 512
	For I = 512 To DF - 1
		SUMFI = SUMFI + PROFNEW(I)
	Next 
	DF = FIZLEN
	
End Sub
End Module
