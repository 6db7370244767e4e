' SerialPort.vb - stand-in for the one SerialPort member Mono lacks: Mono never raises
' System.IO.Ports.SerialPort.DataReceived, the program's only receive path (ComPorts.vb).
' This BelraTra.SerialPort is what ComPorts' "New SerialPort" resolves to (names in the program's
' own namespace come before the Imports). Everything is inherited except DataReceived, which is
' raised here from a System.Threading.Timer that polls BytesToRead every 15 ms while the port is
' open and someone handles the event. Compiled into the program via
' <Compile Include="../stubs/SerialPort.vb" />; it is part of the stand-in link under Mono.
Option Strict Off
Imports System.IO.Ports
Imports System.Threading

Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Private handlers As SerialDataReceivedEventHandler
    Private poller As Timer
    Private polling As Integer

    Public Shadows Custom Event DataReceived As SerialDataReceivedEventHandler
        AddHandler(value As SerialDataReceivedEventHandler)
            SyncLock Me
                handlers = CType([Delegate].Combine(handlers, value), SerialDataReceivedEventHandler)
                If poller Is Nothing Then poller = New Timer(AddressOf Poll, Nothing, 15, 15)
            End SyncLock
        End AddHandler
        RemoveHandler(value As SerialDataReceivedEventHandler)
            SyncLock Me
                handlers = CType([Delegate].Remove(handlers, value), SerialDataReceivedEventHandler)
                If handlers Is Nothing AndAlso poller IsNot Nothing Then poller.Dispose() : poller = Nothing
            End SyncLock
        End RemoveHandler
        RaiseEvent(sender As Object, e As SerialDataReceivedEventArgs)
            Dim h = handlers
            If h IsNot Nothing Then h(sender, e)
        End RaiseEvent
    End Event

    Private Sub Poll(state As Object)
        If Interlocked.Exchange(polling, 1) = 1 Then Return   ' previous handler still running
        Try
            If IsOpen AndAlso BytesToRead > 0 Then RaiseEvent DataReceived(Me, CharsArgs)
        Catch
            ' closed or failed between the checks; the next tick tries again
        Finally
            polling = 0
        End Try
    End Sub

    ' SerialDataReceivedEventArgs has only an internal constructor (Nothing if that ever fails).
    Private Shared ReadOnly CharsArgs As SerialDataReceivedEventArgs = MakeArgs()

    Private Shared Function MakeArgs() As SerialDataReceivedEventArgs
        Try
            Return CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs),
                Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public,
                Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs)
        Catch
            Return Nothing
        End Try
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        SyncLock Me
            If poller IsNot Nothing Then poller.Dispose() : poller = Nothing
        End SyncLock
        MyBase.Dispose(disposing)
    End Sub
End Class
