' Plays a randomly varied drum pattern in step with an animation through the Windows multimedia
' MIDI API, and wraps a sound-file call. Shared fields hold the device count, per-device
' capabilities, the open output handle and an open flag, so calls must run in order.
' MidiAnimationStart opens a device and builds seven five-step patterns, MidiAnimationFrame sends
' notes for each frame, and MidiAnimationStop closes the device. Device choice reads capabilities
' through GetMidiCapabilities into a 1-based array.
Imports System.Runtime.InteropServices

Public Class cMidi

    Declare Auto Function BitBlt Lib "GDI32.DLL" _
         (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, _
           ByVal nYDest As Integer, ByVal nWidth As Integer, _
           ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, _
           ByVal nXSrc As Integer, ByVal nYSrc As Integer, _
           ByVal dwRop As Integer) As Boolean

    Declare Auto Function GetWindowDC Lib "user32" _
       (ByVal hwnd As IntPtr) As IntPtr

    Declare Function midiOutGetNumDevs Lib "winmm.dll" () As Integer
    ''' <summary>
    ''' Declared Auto like the structure's CharSet, so szPname is marshalled with the width the
    ''' chosen entry point writes; SizeOfStruc must be the structure's marshalled size.
    ''' </summary>
    Declare Auto Function midiOutGetDevCaps Lib "winmm.dll" _
    (ByVal DevNum As Integer, _
    ByRef DevCaps As MIDIOUTCAPSARRAY, _
    ByVal SizeOfStruc As Integer) As Integer

    ''' <summary>
    ''' With callback, instance and flags all 0, no callback is registered; a return of 0 means
    ''' success, and the handle comes back in lphMidiOut.
    ''' </summary>
    Declare Function midiOutOpen Lib "winmm.dll" _
    (ByRef lphMidiOut As IntPtr, _
     ByVal uDeviceID As Integer, _
     ByVal dwCallback As Integer, _
     ByVal dwInstance As Integer, _
     ByVal dwFlags As Integer) As Integer

    Declare Function midiOutClose Lib "winmm.dll" _
    (ByVal hMidiOut As IntPtr) As Integer

    Declare Function midiOutShortMsg Lib "winmm.dll" _
    (ByVal hMidiOut As IntPtr, _
    ByVal dwMsg As Integer) As Integer

    Declare Function midiOutReset Lib "winmm.dll" _
    (ByVal hMidiOut As IntPtr) As Integer

    Declare Function midiOutSetVolume Lib "winmm.dll" _
    (ByVal uDeviceID As Integer, ByVal dwVolume As Integer) As Integer

    Declare Function sndPlaySound Lib "winmm.dll" _
    Alias "sndPlaySoundA" _
      (ByVal lpszSoundName As String, ByVal uFlags As Integer) As Integer


    'public structure
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Structure MIDIOUTCAPSARRAY
        ''' <summary>
        ''' Field order and sizes mirror the Win32 MIDIOUTCAPS layout, with the name held inline as
        ''' MAXPNAMELEN characters.
        ''' </summary>
        Dim wMid As Short
        Dim wPid As Short
        Dim vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, _
           SizeConst:=MAXPNAMELEN)> Public szPname As String
        Dim wTechnology As Short
        Dim wVoices As Short
        Dim wNotes As Short
        Dim wChannelMask As Short
        Dim dwSupport As Integer
    End Structure
    ''' <summary>
    ''' 1-based channel; MidiNoteOn subtracts 1, giving index 9 on the wire, the General MIDI
    ''' percussion channel.
    ''' </summary>
    Public Const MIDI_DRUM_CHANNEL As Short = 10
    Public Const MIDI_BASSDRUM As Short = 35
    Public Const MIDI_CLOSEHAT As Short = 44
    Public Const MIDI_OPENHAT As Short = 46
    Public Const MIDI_SNARE As Short = 40

    Public Shared NumberMidiOutDevices As Integer
    Public Shared CurrentMidiOutDevice As Integer
    Public Shared CurrentMidiOutHandle As IntPtr
    ''' <summary>
    ''' Held as Integer, so assigning True stores -1; the Not test in CloseMidiDevice treats 0 as
    ''' closed and -1 as open.
    ''' </summary>
    Public Shared DeviceOpen As Integer
    Public Const MAXPNAMELEN As Short = 32
    'public array
    Public Shared midiOutCaps() As MIDIOUTCAPSARRAY

    ' Constants for delaration of wTechnology.
    Public Const MOD_MIDIPORT As Short = 1 '   ' output port
    Public Const MOD_SYNTH As Short = 2 '  ' generic internal synth 
    Public Const MOD_SQSYNTH As Short = 3 '  ' square wave internal synth 
    Public Const MOD_FMSYNTH As Short = 4 '  ' FM internal synth 
    Public Const MOD_MAPPER As Short = 5          ' MIDI mapper
    Public Const MOD_WAVETABLE As Short = 6       ' hardware wavetable synth
    Public Const MOD_SWSYNTH As Short = 7         ' software synth

    ' Constants for declaration of dwSupport
    Public Const MIDICAPS_VOLUME As Short = 1      ' supports volume control
    Public Const MIDICAPS_LRVOLUME As Short = 2    '  separate left-right volume control
    Public Const MIDICAPS_CACHE As Short = 4      '  driver supports patch caching 

    Public Const SND_ASYNC As Integer = &H1 ' play asynchronously
    Public Const SND_LOOP As Integer = &H8 ' loop the sound until next sndPlaySound

    Public Shared Sub GetMidiCapabilities()

        Dim Rtn As Integer
        Dim Device As Integer

        Try
            NumberMidiOutDevices = midiOutGetNumDevs()

            If NumberMidiOutDevices = 0 Then
                Exit Sub
            Else
                ReDim midiOutCaps(NumberMidiOutDevices)
                For Device = 1 To NumberMidiOutDevices
                    Rtn = midiOutGetDevCaps(Device - 1, midiOutCaps(Device), Marshal.SizeOf(midiOutCaps(Device)))
                Next
            End If

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Opens the first device in ID order whose technology is an internal or software synthesizer
    ''' (the port and mapper types are skipped) and that reports volume support. Returns False when
    ''' no device qualifies.
    ''' </summary>
    Public Shared Function OpenMidiDevice() As Boolean

        Dim Rtn As Integer
        Dim Device As Integer
        Dim Flag As Integer
        Dim bRtn As Boolean

        bRtn = False

        'get the capabilities
        GetMidiCapabilities()

        If NumberMidiOutDevices <> 0 Then

            Try

                For Device = 1 To NumberMidiOutDevices
                    Select Case midiOutCaps(Device).wTechnology
                        Case MOD_SYNTH, MOD_SQSYNTH, MOD_FMSYNTH, MOD_WAVETABLE, MOD_SWSYNTH
                            Flag = midiOutCaps(Device).dwSupport
                            If (Flag And MIDICAPS_VOLUME) > 0 Or (Flag And MIDICAPS_LRVOLUME) > 0 Then
                                Rtn = midiOutOpen(CurrentMidiOutHandle, Device - 1, 0, 0, 0)
                                ' A nonzero result is an error code; the function then returns
                                ' False at once rather than trying the next device.
                                If Rtn Then Exit Function
                                CurrentMidiOutDevice = Device - 1
                                DeviceOpen = True
                                ' -1 sets all 32 bits, so both the low (left) and high (right)
                                ' volume words are at maximum.
                                Rtn = midiOutSetVolume(CurrentMidiOutDevice, -1)
                                bRtn = True
                                Exit For
                            End If
                        Case Else
                    End Select
                Next

            Catch ex As Exception

            End Try
        End If

        Return bRtn

    End Function

    ''' <summary>
    ''' One animation step: up to two notes, each a note number with a velocity (0 to 127); note
    ''' number 0 marks an empty slot.
    ''' </summary>
    Public Structure MIDIFRAMEARRAY
        Dim n1 As Integer
        Dim V1 As Integer
        Dim n2 As Integer
        Dim V2 As Integer
    End Structure
    Public Structure MIDIMEASUREARRAY
        <VBFixedArray(5)> Public MF() As MIDIFRAMEARRAY
        Public Sub Initialize()
            ReDim MF(5)
        End Sub
    End Structure
    Public Const Bass1 As Short = 35
    Public Const Bass2 As Short = 36
    Public Const Snare1 As Short = 38
    Public Const Snare2 As Short = 40
    Public Const Rim1 As Short = 31
    Public Const Rim2 As Short = 37
    Public Const Clap As Short = 39
    Public Const CloseHat1 As Short = 42
    Public Const CloseHat2 As Short = 44
    Public Const OpenHat As Short = 46
    Public Const Tamb As Short = 54
    Public Const MAX_MIDI_MEASURE_TYPES As Short = 7
    ''' <summary>
    ''' Element 0 is unused; elements 1 to 7 match the random pick in MidiAnimationFrame.
    ''' </summary>
    Public Shared MidiMeasure(MAX_MIDI_MEASURE_TYPES) As MIDIMEASUREARRAY
    Public Shared cc As Integer
    Public cm As Integer
    ''' <summary>
    ''' Measure is static, so the current pattern persists between calls; it is 0 until the first
    ''' pick, and then nothing plays and True is returned. Otherwise the result is True only when
    ''' both slots hold notes and both sends succeed; an empty slot or skipped frame returns False.
    ''' </summary>
    Public Shared Function MidiAnimationFrame(ByVal ff As Long, ByVal ws As SAP2000Form.WINDOWSTATEARRAY) As Boolean

        Static Measure As Integer
        Dim Frame As Integer
        Dim n As Integer
        Dim V As Integer

        If ws.NumberOfAnimationFrames = 5 Then
            If ff < 1 Or ff > 5 Then Exit Function
            Frame = CInt(ff)
            ' Int(7 * Rnd()) + 1 gives 1 to 7; the new pattern applies from step 4 of this pass.
            If Frame = 4 Then Measure = CInt(Int((7 * Rnd()) + 1))
        ElseIf ws.NumberOfAnimationFrames = 9 Then
            If ff < 1 Or ff > 9 Then Exit Function
            ' With nine frames only the odd ones sound, mapping 1, 3, 5, 7 and 9 to steps 1 to 5.
            If ff Mod 2 = 0 Then Exit Function
            Select Case ff
                Case 1
                    Frame = 1
                Case 3
                    Frame = 2
                Case 5
                    Frame = 3
                Case 7
                    Frame = 4
                Case 9
                    Frame = 5
            End Select
            If Frame = 4 Then Measure = CInt(Int((7 * Rnd()) + 1))
        Else
            ' Other counts cycle through steps 1 to 4: ff = 6 gives ((6 - 1) Mod 4) + 1 = 2. For
            ' ff = 0 the Mod gives -1, so the step is 0, whose empty slot ends the call.
            Frame = CInt(((ff - 1) Mod 4) + 1)
            If ff = ws.NumberOfAnimationFrames - 1 Or ff = 0 Then
                Measure = CInt(Int((7 * Rnd()) + 1))
            End If
        End If

        If Measure > 0 Then
            n = MidiMeasure(Measure).MF(Frame).n1
            V = MidiMeasure(Measure).MF(Frame).V1
            If n = 0 Then Exit Function
            If Not MidiNoteOn(cc, n, V) Then Exit Function
            n = MidiMeasure(Measure).MF(Frame).n2
            V = MidiMeasure(Measure).MF(Frame).V2
            If n = 0 Then Exit Function
            If Not MidiNoteOn(cc, n, V) Then Exit Function
        End If

        Return True

    End Function

    Public Shared Function MidiAnimationStop() As Boolean

        If CloseMidiDevice() = False Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Shared Function CloseMidiDevice() As Boolean

        Dim Flag As Boolean

        Flag = True

        ' With no device open, the API is not called and True is returned.
        If Not DeviceOpen Then Return Flag

        If midiOutClose(CurrentMidiOutHandle) <> 0 Then Flag = False
        ' Cleared even when the close fails, so a later close will not retry the same handle.
        DeviceOpen = False

        Return Flag

    End Function



    Public Shared Function MidiAnimationStart() As Boolean

        Dim i As Integer

        ' Returns False before any pattern is built when no device can be opened.
        If Not OpenMidiDevice() Then Return False

        ' Seeds Rnd from the system timer so the pattern sequence differs between runs.
        Randomize()

        cc = MIDI_DRUM_CHANNEL
        ' Sizes every pattern's steps to 0 to 5, discarding earlier contents, before they are
        ' filled.
        For i = 1 To MAX_MIDI_MEASURE_TYPES
            ReDim MidiMeasure(i).MF(5)
        Next

        'chug
        With MidiMeasure(1)
            .Initialize()
            .MF(1).n1 = Bass1
            .MF(1).V1 = 127
            .MF(1).n2 = 0
            .MF(1).V2 = 0
            .MF(2).n1 = 0
            .MF(2).V1 = 0
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = CloseHat1
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = 0
            .MF(4).V1 = 0
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare1
            .MF(5).V1 = 127
            .MF(5).n2 = 0
            .MF(5).V2 = 0
        End With

        'Waltz
        With MidiMeasure(2)
            .MF(1).n1 = Bass1
            .MF(1).V1 = 127
            .MF(1).n2 = OpenHat
            .MF(1).V2 = 127
            .MF(2).n1 = CloseHat1
            .MF(2).V1 = 127
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = OpenHat
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = CloseHat1
            .MF(4).V1 = 127
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare1
            .MF(5).V1 = 127
            .MF(5).n2 = CloseHat1
            .MF(5).V2 = 127
        End With

        'Syncopated
        With MidiMeasure(3)
            .MF(1).n1 = Bass2
            .MF(1).V1 = 127
            .MF(1).n2 = Clap
            .MF(1).V2 = 64
            .MF(2).n1 = Rim1
            .MF(2).V1 = 127
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = CloseHat1
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = Rim1
            .MF(4).V1 = 127
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare2
            .MF(5).V1 = 127
            .MF(5).n2 = 0
            .MF(5).V2 = 0
        End With
        'FunDup
        With MidiMeasure(4)
            .MF(1).n1 = Bass1
            .MF(1).V1 = 127
            .MF(1).n2 = Tamb
            .MF(1).V2 = 127
            .MF(2).n1 = Bass2
            .MF(2).V1 = 127
            .MF(2).n2 = OpenHat
            .MF(2).V2 = 127
            .MF(3).n1 = CloseHat1
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = Rim2
            .MF(4).V1 = 127
            .MF(4).n2 = OpenHat
            .MF(4).V2 = 127
            .MF(5).n1 = Snare2
            .MF(5).V1 = 127
            .MF(5).n2 = CloseHat2
            .MF(5).V2 = 127
        End With
        'CoolBeat
        With MidiMeasure(5)
            .MF(1).n1 = Bass2
            .MF(1).V1 = 127
            .MF(1).n2 = OpenHat
            .MF(1).V2 = 127
            .MF(2).n1 = Clap
            .MF(2).V1 = 127
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = CloseHat1
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = Rim2
            .MF(4).V1 = 127
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare1
            .MF(5).V1 = 127
            .MF(5).n2 = OpenHat
            .MF(5).V2 = 127
        End With
        'Break Beat
        With MidiMeasure(6)
            .MF(1).n1 = Bass2
            .MF(1).V1 = 127
            .MF(1).n2 = Rim2
            .MF(1).V2 = 80
            .MF(2).n1 = 0
            .MF(2).V1 = 0
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = CloseHat1
            .MF(3).V1 = 127
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = CloseHat2
            .MF(4).V1 = 108
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare1
            .MF(5).V1 = 127
            .MF(5).n2 = 0
            .MF(5).V2 = 0
        End With

        'Offbeat2
        With MidiMeasure(7)
            .MF(1).n1 = Bass1
            .MF(1).V1 = 127
            .MF(1).n2 = Rim1
            .MF(1).V2 = 80
            .MF(2).n1 = Rim2
            .MF(2).V1 = 64
            .MF(2).n2 = 0
            .MF(2).V2 = 0
            .MF(3).n1 = Clap
            .MF(3).V1 = 48
            .MF(3).n2 = 0
            .MF(3).V2 = 0
            .MF(4).n1 = 0
            .MF(4).V1 = 0
            .MF(4).n2 = 0
            .MF(4).V2 = 0
            .MF(5).n1 = Snare2
            .MF(5).V1 = 127
            .MF(5).n2 = 0
            .MF(5).V2 = 0
        End With

        Return True

    End Function


    ''' <summary>
    ''' Packs a note-on message: status 0x90 plus the 0-based channel in the low byte, the note in
    ''' the next byte and the velocity in the third. Channel 10, note 35 and velocity 127 give
    ''' status 153 and msg = 153 + 35 * 256 + 127 * 65536 = 8332185 (&amp;H7F2399).
    ''' </summary>
    Public Shared Function MidiNoteOn(ByRef channel As Integer, ByRef Note As Integer, ByRef Volume As Integer) As Boolean

        Dim Rtn As Integer
        Dim msg As Integer
        Dim bRtn As Boolean
        Dim status As Integer

        bRtn = False

        status = &H90 + channel - 1
        msg = status + (Note * 256) + (Volume * 65536)
        Rtn = midiOutShortMsg(CurrentMidiOutHandle, msg)

        If Rtn = 0 Then bRtn = True

        Return bRtn

    End Function

    ''' <summary>
    ''' Flags such as SND_ASYNC or SND_LOOP pass straight through; the result is True whatever
    ''' sndPlaySound returns.
    ''' </summary>
    Public Shared Function PlaySound(ByVal SoundName As String, ByVal Flag As Integer) As Boolean

        Dim Rtn As Integer

        Rtn = sndPlaySound(SoundName, Flag)

        Return True

    End Function


End Class
