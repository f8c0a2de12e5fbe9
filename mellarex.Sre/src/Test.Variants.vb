''' <summary> The test's part of the data files: variants and buffers. </summary>
Partial Public Class Test

#Region " VERSION 6 "

  ''' <summary>
  ''' Writes the test variants (protocol, times, title, details, GLE results), the supply sensor and
  ''' each test sensor's variants, recording their locations in the file map.
  ''' </summary>
  Public Sub WriteVariants(ByVal writer As IO.BinaryWriter, ByVal isNew As Boolean, ByVal manager As Sre.FileManager)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    If Me._dpTestSensors Is Nothing Then Me.AllocateDPTestSensors(Me.Protocol)
    manager.Header(FileMapLocation.TestProtocol) = writer.BaseStream.Position
    writer.Write(CInt(Me.Protocol.Number))
    manager.Header(FileMapLocation.TestUniqueId) = writer.BaseStream.Position
    writer.Write(Me._uniqueId)
    manager.Header(FileMapLocation.TestStartTime) = writer.BaseStream.Position
    writer.Write(Me._startTime.ToBinary)
    manager.Header(FileMapLocation.TestDuration) = writer.BaseStream.Position
    writer.Write(Me._duration)
    manager.Header(FileMapLocation.TestSensorCount) = writer.BaseStream.Position
    writer.Write(Me._dpTestSensors.Count)
    manager.Header(FileMapLocation.TestTitle) = writer.BaseStream.Position
    FileManager.Write(writer, Me._title, TitleLength)
    manager.Header(FileMapLocation.TestDetails) = writer.BaseStream.Position
    FileManager.Write(writer, Me._details, DetailsLength)
    manager.Header(FileMapLocation.TestAverageGleFlow) = writer.BaseStream.Position
    writer.Write(Me._averageGleFlow)
    manager.Header(FileMapLocation.TestCumulativeRootGleDP) = writer.BaseStream.Position
    writer.Write(Me._cumulativeRootGleDP)
    manager.Header(FileMapLocation.TestEpochGleDP) = writer.BaseStream.Position
    writer.Write(Me._epochGleDP)
    manager.Header(FileMapLocation.TestEpochGleRootDP) = writer.BaseStream.Position
    writer.Write(Me._epochGleRootDP)
    manager.Header(FileMapLocation.SupplySensorKind) = writer.BaseStream.Position
    writer.Write(CInt(Me._supplySensor.Kind))
    manager.Header(FileMapLocation.SupplySensorOutput) = writer.BaseStream.Position
    writer.Write(Me._supplySensor.SavedOutput)
    manager.Header(FileMapLocation.SupplySensorVoltage) = writer.BaseStream.Position
    writer.Write(Me._supplySensor.SavedMeasurand)
    For index As Integer = 0 To Me._dpTestSensors.Count - 1
      Me.DPTestSensor(index).WriteVariants(writer, manager)
    Next
    Me._variantsChanged = False
  End Sub

  ''' <summary>Reads the test variants in the order <see cref="WriteVariants"/> writes them.</summary>
  Public Function ReadVariants(ByVal reader As IO.BinaryReader, ByVal manager As Sre.FileManager) As Boolean
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    Me.Protocol.Number = CType(reader.ReadInt32, TestProtocol)
    Me._uniqueId = reader.ReadInt64
    Me._startTime = Date.FromBinary(reader.ReadInt64)
    Me._duration = reader.ReadSingle
    Dim sensorCount As Integer = reader.ReadInt32
    Me._title = reader.ReadString.Trim
    Me._details = reader.ReadString.Trim
    Me._averageGleFlow = reader.ReadDouble
    Me._cumulativeRootGleDP = reader.ReadDouble
    Me._epochGleDP = reader.ReadDouble
    Me._epochGleRootDP = reader.ReadDouble
    reader.ReadInt32()
    reader.ReadSingle()
    Me._supplySensor.SavedMeasurand = reader.ReadSingle
    Me.AllocateDPTestSensors(sensorCount)
    Dim success As Boolean = True
    For index As Integer = 0 To Me._dpTestSensors.Count - 1
      success = success AndAlso Me.DPTestSensor(index).ReadVariants(reader, manager)
    Next
    Me._variantsChanged = False
    Return success
  End Function

  ''' <summary>
  ''' Writes the GLE epoch averages and each test sensor's buffers. A new file gets them after its
  ''' variants, and the voltages of the epochs are appended after them; a file that already holds
  ''' voltages gets them at its end.
  ''' </summary>
  Public Sub WriteBuffers(ByVal writer As IO.BinaryWriter, ByVal manager As Sre.FileManager)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    If Me._dpTestSensors Is Nothing Then Me.AllocateDPTestSensors(Me.Protocol)
    Dim hasVoltages As Boolean = manager.Header(FileMapLocation.Voltages) > 0
    If hasVoltages Then writer.BaseStream.Seek(0, IO.SeekOrigin.End)
    manager.Header(FileMapLocation.TestEpochGleAverages) = writer.BaseStream.Position
    FileManager.Write(writer, Me._epochGleAverages)
    For index As Integer = 0 To Me._dpTestSensors.Count - 1
      Me.DPTestSensor(index).WriteBuffers(writer, manager)
    Next
    If Not hasVoltages Then
      writer.BaseStream.SetLength(writer.BaseStream.Position)
      manager.Header(FileMapLocation.Voltages) = writer.BaseStream.Position
    End If
  End Sub

  ''' <summary>Reads the buffers of a version 6 file from their file map locations.</summary>
  Private Sub readSre6Buffers(ByVal reader As IO.BinaryReader, ByVal manager As Sre.FileManager)
    reader.BaseStream.Seek(manager.Header(FileMapLocation.TestEpochGleAverages), IO.SeekOrigin.Begin)
    Me._epochGleAverages = FileManager.ReadDouble(reader)
    For index As Integer = 0 To Me._dpTestSensors.Count - 1
      Me.DPTestSensor(index).ReadBuffers(reader, manager)
    Next
  End Sub

#End Region

#Region " LEGACY "

  ''' <summary>
  ''' Reads the test variants of a legacy (version 4 or 5) file: the protocol from the settings,
  ''' then the direct, remote and SRE transmitter blocks, the GLE block and the spectrum peak from
  ''' the data file.
  ''' </summary>
  Public Function ReadVariants(ByVal reader As IO.BinaryReader, ByVal ini As mellarex.Configuration.IniSettings.Scriber, ByVal manager As Sre.FileManager) As Boolean
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If ini Is Nothing Then Throw New ArgumentNullException("ini")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    If Not Me.Protocol.ReadLegacyVariants(ini) Then Return False
    Me.AllocateDPTestSensors(Me.Protocol)
    If Not Me.DirectMountSensor.ReadVariants(reader, ini, manager, LegacyTransmitter.Direct) Then Return False
    If Not Me.RemoteMountSensor.ReadVariants(reader, ini, manager, LegacyTransmitter.Remote) Then Return False
    If Not Me.DirectMountSensor.ReadVariants(reader, ini, manager, LegacyTransmitter.Sre) Then Return False
    If Not Me.ReadGleVariants(reader, ini, manager) Then Return False
    Me.DirectMountSensor.Spectrum.ReadTestVariants(reader, ini, Not Me.Protocol.MeasuresSre)
    Me._duration = Me.EpochCount * Me.EpochDuration
    Me._variantsChanged = False
    Return True
  End Function

  ''' <summary>
  ''' Reads the buffers of a legacy file: the epoch DPs, for SRE the segment SREs, the last epoch
  ''' DPs and the densities, and for GLE the epoch GLE DPs.
  ''' </summary>
  Private Sub readLegacyBuffers(ByVal reader As IO.BinaryReader, ByVal manager As Sre.FileManager)
    Me.DirectMountSensor.ReadEpochDps(reader, manager)
    If Me.Protocol.MeasuresSre Then
      Me.DirectMountSensor.ReadEpochSres(reader)
      Me.DirectMountSensor.ReadDps(reader, manager, Me.DirectMountSensor.EpochSampleCount, LegacyTransmitter.Sre)
      Me.DirectMountSensor.Spectrum.ReadDensities(reader, manager)
    End If
    If Me.Protocol.MeasuresGle Then
      Dim values As Single() = Me.RemoteMountSensor.ReadEpochDpsFromGle(reader, manager)
      Me._epochGleAverages = New Double(values.Length - 1) {}
      Array.Copy(values, Me._epochGleAverages, values.Length)
    End If
  End Sub

#End Region

End Class
