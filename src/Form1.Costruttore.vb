' Partial Form1 holding shared Tinkerforge device handles, a lazily recreated default instance,
' and the camera side of barcode reading. The constructor builds the camera device list, starts a
' background thread running DecodeBarcode and hooks PictureBox3's Paint, where the last decoded
' result's points are boxed in green. On close, unless cancelled, the thread is aborted and the
' current camera is unhooked and told to stop. Camera names are copied into elencoCam for
' selection.
Imports Tinkerforge
Imports System.Media
Imports Microsoft.Win32
Imports System.Threading
Imports System.IO.Ports
Imports System.Net.Mail
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports SecuGen.FDxSDKPro.Windows
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports AForge.Controls
Imports ZXing
Imports ZXing.Common
Imports ZXing.QrCode
Imports ZXing.Mobile
Imports ZXing.Datamatrix
Imports System.Threading.Thread
Imports System.Net.NetworkInformation
Imports Phidget22.Events
Imports Phidget22
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Data.SQLite
Imports System.Windows.Forms
Imports System.ComponentModel
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so every Form1, including each one DefInstance recreates, uses this one IP
    ''' connection and the device fields below.
    ''' </summary>
    Private Shared ipcon As New Tinkerforge.IPConnection()
    Private Shared master1 As Tinkerforge.BrickMaster = Nothing
    Private Shared master2 As Tinkerforge.BrickMaster = Nothing
    Private Shared lcdT As Tinkerforge.BrickletLCD20x4 = Nothing
    Private Shared nfc As Tinkerforge.BrickletNFCRFID = Nothing
    Private Shared nfc2 As Tinkerforge.BrickletNFCRFID = Nothing
    Private Shared nfcnew As Tinkerforge.BrickletNFC = Nothing
    Private Shared nfcnew2 As Tinkerforge.BrickletNFC = Nothing
    Private Shared pb As Tinkerforge.BrickletPiezoSpeaker = Nothing
    ''' <summary>
    ''' Relay and switch handles are Friend rather than Private, so other types in the assembly can
    ''' use them directly.
    ''' </summary>
    Friend Shared rlt As Tinkerforge.BrickletDualRelay = Nothing
    Friend Shared rlt2 As Tinkerforge.BrickletDualRelay = Nothing
    Friend Shared rltind As Tinkerforge.BrickletIndustrialDualRelay = Nothing
    Friend Shared rltind2 As Tinkerforge.BrickletIndustrialDualRelay = Nothing
    Friend Shared ssr As Tinkerforge.BrickletSolidStateRelay = Nothing
    Friend Shared remote As Tinkerforge.BrickletRemoteSwitch = Nothing

    'DETTAGLIO DELLA RIGA DELL'ORARIO CHE STO CONTROLLANDO
    Public Sub aggaggregati()

        '********************************************************************************
        '*
        '* Richiamo tabella abbinati
        '*
        '********************************************************************************


        aggregatiset = GestioneDB.Seleziona("SELECT * FROM [abbinamenti]", Application.StartupPath + "\GiorniPresenze\db.s3db", "")


    End Sub

    ''' <summary>
    ''' Returns the single default form, building a new one when none exists or the previous one was
    ''' disposed, so callers never get a disposed form.
    ''' </summary>
    Public Shared Property DefInstance() As Form1
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is True only while the constructor runs, marking this creation as
                ' coming from the property.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form1
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal value As Form1)
            m_vb6FormDefInstance = value
        End Set
    End Property
    ''' <summary>
    ''' Thin entry point that only runs IdentificaCam.
    ''' </summary>
    Sub ide2()

        IdentificaCam()

    End Sub
    Public Sub New()

        ' This call is required by the designer.

        InitializeComponent()
        ' Created before the decoding thread starts and before any form close, since OnClosing
        ' reads camDevices.Current.
        camDevices = New AForgeDemo.CameraDevices()

        ' Create the decoding thread
        decodingThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf DecodeBarcode))
        decodingThread.Start()

        ' Add Handler( for outlining
        AddHandler PictureBox3.Paint, New PaintEventHandler(AddressOf picturebox3_Paint)
        ' A 10-pixel pen, so the outline stays visible over the camera frame.
        resultRectPen = New Pen(Color.Green, 10)


        ' Add any initialization after the InitializeComponent() call.



    End Sub


    ''' <summary>
    ''' Builds the bounding box of all result points and draws it; with no result yet, nothing is
    ''' drawn.
    ''' </summary>
    Private Sub picturebox3_Paint(sender As Object, e As PaintEventArgs)
        If currentResult Is Nothing Then
            Return
        End If

        ' Draw line on last received frame
        If currentResult.ResultPoints IsNot Nothing AndAlso currentResult.ResultPoints.Length > 0 Then
            ' The box starts as 1x1 at the first point and grows. For points (10,20), (50,5),
            ' (30,60): start X10 Y20 W1 H1; (50,5) gives W=1+(50-11)=40 and Y=5, H=1+(20-5)=16;
            ' (30,60) gives H=16+(60-21)=55, so the box spans 10..50 by 5..60.
            Dim outline = New Rectangle(currentResult.ResultPoints(0).X, currentResult.ResultPoints(0).Y, 1, 1)

            For Each [Point] As Object In currentResult.ResultPoints
                If [Point].X < outline.Left Then
                    outline = New Rectangle([Point].X, outline.Y, outline.Width + (outline.X - [Point].X), outline.Height)
                End If

                If [Point].X > outline.Right Then
                    outline = New Rectangle(outline.X, outline.Y, outline.Width + ([Point].X - outline.Right), outline.Height)
                End If

                If [Point].Y < outline.Top Then
                    outline = New Rectangle(outline.X, [Point].Y, outline.Width, outline.Height + (outline.Y - [Point].Y))
                End If

                If [Point].Y > outline.Bottom Then
                    outline = New Rectangle(outline.X, outline.Y, outline.Width, outline.Height + ([Point].Y - outline.Bottom))
                End If
            Next

            Using gr As Graphics = PictureBox3.CreateGraphics()
                gr.DrawRectangle(resultRectPen, outline)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The base call runs first so Closing handlers can set Cancel; teardown happens only when the
    ''' close goes ahead.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)

        If Not e.Cancel Then
            decodingThread.Abort()

            If camDevices.Current IsNot Nothing Then
                ' Unhooked before stopping so no more frames reach Current_NewFrame while the
                ' camera shuts down.
                RemoveHandler camDevices.Current.NewFrame, New NewFrameEventHandler(AddressOf Current_NewFrame)

                If camDevices.Current.IsRunning Then
                    camDevices.Current.SignalToStop()
                End If
            End If
        End If
    End Sub

    Private Sub LoadDevicesToCombobox()

        ' Sized to the device count; with no cameras ReDim to -1 gives an empty array and the loop
        ' does not run.
        ReDim elencoCam(camDevices.Devices.Count - 1)
        For i = 0 To camDevices.Devices.Count - 1
            elencoCam(i) = camDevices.Devices(i).Name

        Next
    End Sub


End Class
