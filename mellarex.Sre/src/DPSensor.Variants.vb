''' <summary> The sensor's part of the version 6 data file. </summary>
Partial Public Class DPSensor

  ''' <summary>Offsets the direct sensor's file map location to this sensor's.</summary>
  Private Function mapLocation(ByVal directLocation As FileMapLocation) As FileMapLocation
    ' A remote sensor's location is found by moving the direct location by one fixed difference
    ' per block: buffer locations, from DirectSensorEpochEndTimes on, by the gap between the two
    ' sensors' epoch end times entries, and all others by the gap between their kind entries. For
    ' example, DirectSensorEpochDuration becomes RemoteSensorKind plus (DirectSensorEpochDuration
    ' minus DirectSensorKind), so the remote entries must keep the direct entries' order and
    ' spacing within each block.
    If Me.Kind = SensorKind.Remote Then
      If directLocation >= FileMapLocation.DirectSensorEpochEndTimes Then
        Return CType(directLocation + (FileMapLocation.RemoteSensorEpochEndTimes - FileMapLocation.DirectSensorEpochEndTimes), FileMapLocation)
      Else
        Return CType(directLocation + (FileMapLocation.RemoteSensorKind - FileMapLocation.DirectSensorKind), FileMapLocation)
      End If
    Else
      ' A direct sensor uses the location unchanged.
      Return directLocation
    End If
  End Function

  ''' <summary>Records the writer position under the sensor's file map location.</summary>
  Private Sub mark(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager, ByVal directLocation As FileMapLocation)
    ' Stores the byte offset of the value about to be written, so each mark must come just before
    ' its write for the header to point at that value.
    manager.Header(Me.mapLocation(directLocation)) = writer.BaseStream.Position
  End Sub

  ''' <summary>Writes the sensor variants: sampling, epoch counts, results, calibration and spectrum.</summary>
  Public Sub WriteVariants(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    ' The values follow one another with no tags or gaps, so ReadVariants depends on this exact
    ' order and on each value's width; the kind goes out as a 32-bit integer.
    Me.mark(writer, manager, FileMapLocation.DirectSensorKind)
    writer.Write(CInt(Me.Kind))
    Me.mark(writer, manager, FileMapLocation.DirectSensorSamplingRate)
    writer.Write(Me.SamplingRate)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochDuration)
    writer.Write(Me.EpochDuration)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochSampleCount)
    writer.Write(Me.EpochSampleCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochCount)
    writer.Write(Me._epochCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochNumber)
    writer.Write(Me._currentEpochNumber)
    Me.mark(writer, manager, FileMapLocation.DirectSensorSreEpochCount)
    writer.Write(Me._sreEpochCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorAveragedDP)
    writer.Write(Me._averagedDP)
    Me.mark(writer, manager, FileMapLocation.DirectSensorAverageFlow)
    writer.Write(Me._averageFlow)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCumulativeDP)
    writer.Write(Me._cumulativeDP)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCumulativeRootDP)
    writer.Write(Me._cumulativeRootDP)
    Me.mark(writer, manager, FileMapLocation.DirectSensorNegativePressureSampleCount)
    writer.Write(Me.NegativePressureSampleCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorUnderflowCount)
    writer.Write(Me.UnderflowCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorOverflowCount)
    writer.Write(Me.OverflowCount)
    Me.mark(writer, manager, FileMapLocation.DirectSensorNegativeMeasurandTimeSpan)
    ' The time span is stored as its 64-bit tick count, which ReadVariants turns back with
    ' TimeSpan.FromTicks.
    writer.Write(Me.NegativeMeasurandTimeSpan.Ticks)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCumulativeSre)
    writer.Write(Me._cumulativeSre)
    Me.mark(writer, manager, FileMapLocation.DirectSensorAverageSre)
    writer.Write(Me._averageSre)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochDP)
    writer.Write(Me.EpochDP)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochRootDP)
    writer.Write(Me._epochRootDP)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochSre)
    writer.Write(Me._epochSre)
    Dim line As LineF = Me.CalibrationLine.ConversionLine
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationDateTime)
    ' ToBinary packs the calibration date, with its kind, into 64 bits; ReadVariants skips this
    ' value.
    writer.Write(Me.CalibrationLine.DateTime.ToBinary)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineOriginX)
    writer.Write(line.Origin.X)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineOriginY)
    writer.Write(line.Origin.Y)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineInsertionX)
    writer.Write(line.Insertion.X)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineInsertionY)
    writer.Write(line.Insertion.Y)
    ' Slope and offset are stored too, but ReadVariants skips both and rebuilds the line from its
    ' two points alone.
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineSlope)
    writer.Write(line.Slope)
    Me.mark(writer, manager, FileMapLocation.DirectSensorCalibrationConversionLineOffset)
    writer.Write(line.Offset)
    Me.mark(writer, manager, FileMapLocation.DirectSensorSpectrumFrequencyRange)
    writer.Write(Me._spectrum.FrequencyRange)
    ' This mark records where the spectrum's own values begin; WriteTestVariants writes them right
    ' after the frequency range.
    Me.mark(writer, manager, FileMapLocation.DirectSensorSpectrumPeakFrequency)
    Me._spectrum.WriteTestVariants(writer)
  End Sub

  ''' <summary>Reads the sensor variants in the order <see cref="WriteVariants"/> writes them.</summary>
  Public Overloads Function ReadVariants(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager) As Boolean
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    ' The reader must already sit at this sensor's kind value, since no seek is made. On a
    ' mismatch only those four bytes are consumed, a warning is logged and shown, and False tells
    ' the caller nothing else was read.
    Dim kind As SensorKind = CType(reader.ReadInt32, SensorKind)
    If kind <> Me.Kind Then
      Me.StatusMessage = String.Format(Gopher.CultureInfo, "Failed reading {0} sensor data from a {1} sensor record.", Me.Kind, kind)
      Gopher.LogShowWarning(Me.StatusMessage)
      Return False
    End If
    MyBase.SamplingRate = reader.ReadSingle
    Me.EpochDuration = reader.ReadSingle
    Dim sampleCount As Integer = reader.ReadInt32
    ' A stored count of zero or less leaves the current epoch sample count unchanged.
    If sampleCount > 0 Then Me.EpochSampleCount = sampleCount
    Me._epochCount = reader.ReadInt32
    Me._currentEpochNumber = reader.ReadInt32
    Me._sreEpochCount = reader.ReadInt32
    Me._averagedDP = reader.ReadDouble
    Me._averageFlow = reader.ReadDouble
    Me._cumulativeDP = reader.ReadDouble
    Me._cumulativeRootDP = reader.ReadDouble
    Me.NegativePressureSampleCount = reader.ReadInt32
    Me.UnderflowCount = reader.ReadInt32
    Me.OverflowCount = reader.ReadInt32
    Me.NegativeMeasurandTimeSpan = TimeSpan.FromTicks(reader.ReadInt64)
    Me._cumulativeSre = reader.ReadDouble
    Me._averageSre = reader.ReadDouble
    Me.EpochDP = reader.ReadDouble
    Me._epochRootDP = reader.ReadDouble
    Me._epochSre = reader.ReadDouble
    ' Skips the 64-bit calibration date, so the date is not restored from the file.
    reader.ReadInt64()
    Dim originX As Single = reader.ReadSingle
    Dim originY As Single = reader.ReadSingle
    Dim insertionX As Single = reader.ReadSingle
    Dim insertionY As Single = reader.ReadSingle
    Me.CalibrationLine.ConversionLine = New LineF(originX, originY, insertionX, insertionY)
    ' Skips the stored slope and offset.
    reader.ReadDouble()
    reader.ReadDouble()
    Me._spectrum.FrequencyRange = reader.ReadSingle
    ' The spectrum reads its remaining values from the current stream position, using the program
    ' settings scriber.
    Me._spectrum.ReadTestVariants(reader, Gopher.MySettingsScriber, False)
    Return True
  End Function

  ''' <summary>Writes the epoch arrays, the last epoch DPs and the spectrum densities at the writer's position.</summary>
  Public Sub WriteBuffers(ByVal writer As System.IO.BinaryWriter, ByVal manager As FileManager)
    If writer Is Nothing Then Throw New ArgumentNullException("writer")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    ' Each array start is recorded in the header, but ReadBuffers seeks only to the first one and
    ' reads the rest in sequence, so the arrays must stay contiguous and in this order.
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochEndTimes)
    FileManager.Write(writer, Me._epochEndTimes)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochRealTimes)
    FileManager.Write(writer, Me._epochRealTimes)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochDPAverages)
    FileManager.Write(writer, Me._epochDPAverages)
    Me.mark(writer, manager, FileMapLocation.DirectSensorEpochSreAverages)
    FileManager.Write(writer, Me._epochSreAverages)
    Me.mark(writer, manager, FileMapLocation.DirectSensorDPs)
    FileManager.Write(writer, Me._dps)
    Me.mark(writer, manager, FileMapLocation.DirectSensorDensities)
    ' Densities are written for either sensor kind; ReadBuffers reads them back only for a direct
    ' sensor.
    Me._spectrum.WriteDensities(writer, manager)
  End Sub

  ''' <summary>Reads the buffers <see cref="WriteBuffers"/> writes, from their file map locations.</summary>
  Public Sub ReadBuffers(ByVal reader As System.IO.BinaryReader, ByVal manager As FileManager)
    If reader Is Nothing Then Throw New ArgumentNullException("reader")
    If manager Is Nothing Then Throw New ArgumentNullException("manager")
    ' Seeks to this sensor's first buffer through the header that WriteBuffers filled, so the
    ' reader may start at any position.
    reader.BaseStream.Seek(manager.Header(Me.mapLocation(FileMapLocation.DirectSensorEpochEndTimes)), IO.SeekOrigin.Begin)
    Me._epochEndTimes = FileManager.ReadDouble(reader)
    Me._epochRealTimes = FileManager.ReadDouble(reader)
    Me._epochDPAverages = FileManager.ReadDouble(reader)
    ' The SRE averages come back as single-precision values, unlike the other arrays.
    Me._epochSreAverages = FileManager.ReadSingle(reader)
    Me._dps = FileManager.ReadDouble(reader)
    ' Segment SREs are rebuilt only when ReadVariants has already restored a positive SRE epoch
    ' count, the segment count is positive and the averages hold exactly one value per epoch; for
    ' example, 12 epochs with 12 averages qualify, 12 epochs with 10 do not.
    If Me._sreEpochCount > 0 AndAlso Me._sreSegmentCount > 0 AndAlso Me._epochSreAverages.Length = Me._epochCount Then
      Me.PopulateSegmentSres()
    End If
    ' For a remote sensor, or a protocol that does not measure SRE, the densities are left unread.
    If Me.Kind = SensorKind.Direct AndAlso manager.Test.Protocol.MeasuresSre Then
      Me._spectrum.ReadDensities(reader, manager)
    End If
  End Sub

End Class
