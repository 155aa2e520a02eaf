' Works out which end of a PowerPoint line is its begin point, and what rotation and flip describe
' it. GetEndpointsByImageProbe first reads the first and last path nodes of plain lines. Otherwise
' it duplicates the shape, recolors it magenta with an oval arrowhead on the begin end, groups it
' with a transparent margin rectangle and exports the group to a temporary PNG. The four corner
' regions of that PNG are scanned for magenta pixel counts, and the strongest corner is mapped
' through a table keyed on the source rotation. The probe and the file are then removed.
' IsTopCornerOfFreeForm reuses the same export-and-count steps for freeforms, while the diff-based
' energy helpers compare two bitmaps byte by byte in B, G, R, A order.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Imaging
Imports QuaveVan.ShapeJson
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
''' <summary>
''' Every member is Shared, and each probe adds temporary shapes to the source's slide and tries to
''' remove them before returning.
''' </summary>
Public Class LineInspector

    ''' <summary>
    ''' Reported together with Endpoints.Rotation; None is the value a new Endpoints starts with.
    ''' </summary>
    Public Enum FlipDirection
        None = 0
        Vertical = 1     ' top-bottom
        Horizontal = 2   ' left-right
    End Enum

    ' Results struct
    Public Structure Endpoints
        ''' <summary>
        ''' In slide points: from the node path these are the actual begin and end, while from the
        ''' image probe they are the corners of the unrotated bounding box.
        ''' </summary>
        Public X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
        Public BeginIsTopLeft As Boolean
        ''' <summary>
        ''' 1.0 for node reads, 0.0 when the probe fails, otherwise the gap ratio from
        ''' CornerConfidence, which lies between 0 and 1.
        ''' </summary>
        Public Confidence As Double
        ''' <summary>
        ''' Set only by the image probe; it may be -90, and it stays 0 for rotations the mapping
        ''' table does not list.
        ''' </summary>
        Public Rotation As Single
        Public Flip As FlipDirection

    End Structure

    ' === Entry point ===
    ' Read the end points from the line's nodes, or duplicate the line, mark its begin point,
    ' export it and return the begin/end points with rotation and flip
    Public Shared Function GetEndpointsByImageProbe(shp As Shape,
                                                    Optional returnRotated As Boolean = False) As Endpoints
        If shp Is Nothing Then Throw New ArgumentNullException(NameOf(shp))

        ' 1) Read-only fast path
        Dim ep As Endpoints
        ' Only shapes whose Type is msoLine try the nodes; all others go straight to the image
        ' probe, as does a line whose nodes cannot be read.
        If shp.Type = MsoShapeType.msoLine AndAlso TryGetLineEndpointsViaNodes(shp, ep) Then
            Return ep
        End If

        ' 2) Read ends via image probe
        Return GetEndpointsByUnrotateCornerOvals(shp, returnRotated)
    End Function


    ' ===================== Corner probe =====================
    ' Duplicate -> match rotation -> mark the begin with an oval arrowhead -> export -> find hot corner -> set Rotation/Flip -> delete probe
    Private Shared Function GetEndpointsByUnrotateCornerOvals(src As Shape, returnRotated As Boolean) As Endpoints
        ' Stays all zero (Rotation 0, Flip None) for any branch the mapping below does not touch.
        Dim res As New Endpoints()
        Dim probe As Shape = Nothing
        Dim tmpProbePng As String = Nothing

        Try
            ' --- Duplicate probe ---
            probe = DuplicateSingle(src)
            ' Thrown into the Catch below, which returns the plain bounding box with Confidence 0.
            If probe Is Nothing Then Throw New InvalidOperationException("Duplicate failed.")
            '' Probe matches src position/rotation (no marker changes)
            probe.Left = src.Left
            probe.Top = src.Top

            tmpProbePng = TempPng()

            Dim exportPxW As Integer = CInt(Math.Max(200, Math.Ceiling(Math.Max(1.0F, probe.Width) * 4.0)))
            Dim exportPxH As Integer = CInt(Math.Max(200, Math.Ceiling(Math.Max(1.0F, probe.Height) * 4.0)))

            Dim rotDeg As Single = probe.Rotation  ' current rotation of a line
            Dim lineLeft As Single = src.Left
            Dim lineWidth As Single = src.Width
            Dim lineTop As Single = src.Top
            Dim lineHeight As Single = src.Height

            ' Captured before recoloring and rotating; these bounds, grown by the margin, define
            ' the background rectangle used in the export.
            Dim desiredL As Single = probe.Left
            Dim desiredT As Single = probe.Top
            Dim desiredW As Single = probe.Width
            Dim desiredH As Single = probe.Height


            ' === 2) Color the line and reset its arrowheads ===
            With probe.Line
                ' Magenta passes the R>=200, G<=40, B>=200 test in CornerEnergiesMagenta12Single,
                ' and the hairline weight keeps the line body to few pixels next to the oval
                ' marker.
                .ForeColor.RGB = RGB(255, 0, 255)
                .Weight = 0.25F
                ' Clearing both arrowheads and setting medium sizes first means the only marker in
                ' the image is the oval added below, whatever arrowheads the source had.
                .BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
                .EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
                .BeginArrowheadLength = MsoArrowheadLength.msoArrowheadLengthMedium
                .BeginArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium
                .EndArrowheadLength = MsoArrowheadLength.msoArrowheadLengthMedium
                .EndArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium
            End With

            ''' Make sure the angle of the duplicate line is the same as the angle of the original line
            probe.Rotation = src.Rotation

            ' Passed as the margin, so the background rectangle reaches 3 points past each side of
            ' the probe.
            Dim shadowOffsetPt As Single = 3.0F


            ' The oval sits on the begin point only, so the corner holding the begin end gathers
            ' more magenta pixels than the corner holding the bare end.
            probe.Line.BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadOval
            probe.Line.EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone

            ' === 5) Export with the pinned-bounds aspect (background shape defines bounds) ===
            ' Export pinned to the probe's Left, Top, Width and Height
            ExportWithPinnedBoundsAspect(probe, desiredL, desiredT, desiredW, desiredH, tmpProbePng, 4, shadowOffsetPt, 0)

            ' === 6) Analyze marker end *points* only ===
            Dim energies = CornerEnergiesMagenta12Single(tmpProbePng, 10)
            ' Window starts go up to 10 pixels in from each edge, so each corner looks at about
            ' the outer 22 pixels. On equal counts the earlier of TL, TR, BL, BR wins.
            Dim hotCorner As Corner = MaxCorner(energies)

            ' X1..Y2 are always the unrotated box corners, not reordered by the detected begin
            ' point; direction is carried by Rotation and Flip instead.
            res.X1 = src.Left  ' Top left of the non-rotated shape
            res.Y1 = src.Top
            res.X2 = src.Left + src.Width   ' right of the non-rotated shape
            res.Y2 = src.Top + src.Height ' bottom of the non-rotated shape

            ' === 7) Map hot corner -> Flip / Rotate (non-uniform spec) ===
            Select Case hotCorner
                ' Each inner case compares the Single rotation exactly with whole degrees, so a
                ' value such as 89.5 matches no case and leaves Rotation 0 and Flip None.
                Case Corner.TL
                    ' Begin at top-left; end at bottom-right
                    Select Case src.Rotation
                        Case 0
                            res.Rotation = 0
                            res.Flip = FlipDirection.None
                        Case 270, 90
                            res.Rotation = 90
                            res.Flip = FlipDirection.Horizontal
                    End Select
                ' Example: a begin found top-right on an unrotated line gives Flip Horizontal, and
                ' Rotation keeps its default of 0.
                Case Corner.TR
                    Select Case src.Rotation
                        Case 90, 270
                            res.Rotation = 90
                            res.Flip = FlipDirection.None
                        Case 180
                            res.Rotation = 0
                            res.Flip = FlipDirection.Horizontal
                        Case 0
                            res.Flip = FlipDirection.Horizontal
                    End Select
                ' At rotation 0 only Rotation is set, to 180; Flip stays None.
                Case Corner.BR
                    Select Case src.Rotation
                        Case 180
                            res.Rotation = 180
                            res.Flip = FlipDirection.None
                        Case 270, 90
                            res.Rotation = -90
                            res.Flip = FlipDirection.Horizontal
                        Case 0
                            res.Rotation = 180
                    End Select
                ' At rotation 0 only connectors are flipped. Elbow and straight connectors both
                ' get Vertical, and the elbow also gets an explicit Rotation 0, while a plain line
                ' keeps the defaults. AndAlso means ConnectorFormat is read only on connectors.
                Case Corner.BL
                    Select Case src.Rotation
                        Case 0
                            If src.Connector = MsoTriState.msoTrue AndAlso src.ConnectorFormat.Type = MsoConnectorType.msoConnectorElbow Then
                                res.Rotation = 0
                                res.Flip = FlipDirection.Vertical
                            ElseIf src.Connector = MsoTriState.msoTrue AndAlso src.ConnectorFormat.Type = MsoConnectorType.msoConnectorStraight Then
                                res.Flip = FlipDirection.Vertical
                            End If

                        Case 90, 270
                            ' Shortest way to TL (choose -90 to avoid a 270°)
                            res.Rotation = -90
                            res.Flip = FlipDirection.None
                    End Select
            End Select

            ' Computed from the box, so it holds whenever Width and Height are non-negative,
            ' regardless of the detected corner.
            res.BeginIsTopLeft = (res.X1 <= res.X2) AndAlso (res.Y1 <= res.Y2)
            res.Confidence = CornerConfidence(energies)

            Return res

        Catch
            ' safe fallback to earlier behavior
            Return New Endpoints() With {.X1 = src.Left, .Y1 = src.Top,
                                         .X2 = src.Left + src.Width, .Y2 = src.Top + src.Height,
                                         .BeginIsTopLeft = True, .Confidence = 0.0}
        Finally
            ' Finally runs after the result is chosen on both paths, so the duplicate and the PNG
            ' are removed even when the fallback is returned; a failed Delete is ignored.
            If probe IsNot Nothing Then
                Try : probe.Delete() : Catch : End Try
            End If
            SafeDelete(tmpProbePng)
        End Try
    End Function

    ' === FAST PATH (read-only): Node(1) & Node(last) ===
    Private Shared Function TryGetLineEndpointsViaNodes(shp As Shape, ByRef ep As Endpoints) As Boolean
        Try
            ' Null or fewer than 2 nodes returns False, so the caller falls back to the image
            ' probe.
            If shp.Nodes Is Nothing OrElse shp.Nodes.Count < 2 Then Return False
            ' Nodes are 1-based: Nodes(1) is the begin point and Nodes(Count) the end point.
            Dim p1 As PointF = GetXYFromPoints(shp.Nodes(1).Points)
            Dim p2 As PointF = GetXYFromPoints(shp.Nodes(shp.Nodes.Count).Points)

            ' Assigned only after both reads succeed, so a failure leaves ep untouched.
            ep.X1 = p1.X : ep.Y1 = p1.Y
            ep.X2 = p2.X : ep.Y2 = p2.Y
            ep.BeginIsTopLeft = (ep.X1 <= ep.X2) AndAlso (ep.Y1 <= ep.Y2)
            ep.Confidence = 1.0R

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the first row of the 2-D Points array of a node. The lower bounds come from the array
    ''' itself, so both 0-based and 1-based arrays work.
    ''' </summary>
    Friend Shared Function GetXYFromPoints(points As Object) As PointF
        Dim arr = TryCast(points, System.Array)
        ' TryGetLineEndpointsViaNodes catches this and reports False.
        If arr Is Nothing OrElse arr.Rank <> 2 Then
            Throw New InvalidOperationException("Unexpected Points array (not 2-D).")
        End If

        Dim lb0 As Integer = arr.GetLowerBound(0)
        Dim lb1 As Integer = arr.GetLowerBound(1)

        ' Row-major [node, coord]
        Dim x As Single = Convert.ToSingle(arr.GetValue(lb0, lb1))
        Dim y As Single = Convert.ToSingle(arr.GetValue(lb0, lb1 + 1))

        Return New System.Drawing.PointF(x, y)
    End Function


    ''' <summary>
    ''' The order TL, TR, BL, BR matches the array order in MaxCorner and the index cast back to
    ''' Corner.
    ''' </summary>
    Private Enum Corner As Integer
        TL = 0 : TR = 1 : BL = 2 : BR = 3
    End Enum

    Private Structure CornerEnergy
        Public TL, TR, BL, BR As Double
    End Structure

    ''' <summary>
    ''' Strict &gt; keeps the first maximum on ties, so all-zero energies yield TL. Example: TL=0,
    ''' TR=7, BL=7, BR=3 gives TR.
    ''' </summary>
    Private Shared Function MaxCorner(e As CornerEnergy) As Corner
        Dim arr As Double() = {e.TL, e.TR, e.BL, e.BR}
        Dim idx As Integer = 0
        Dim best As Double = Double.NegativeInfinity
        For i = 0 To 3
            If arr(i) > best Then
                best = arr(i) : idx = i
            End If
        Next
        Return CType(idx, Corner)
    End Function

    Private Shared Function CornerConfidence(e As CornerEnergy) As Double
        ' ratio top1 vs top2 to give a confidence value to a corner
        Dim s As Double() = {e.TL, e.TR, e.BL, e.BR}
        ' Example: energies 50, 10, 0, 0 sort to 0, 0, 10, 50 and give (50-10)/(50+1) ≈ 0.78.
        ' Equal top two give 0, and the +1 keeps the result below 1.
        Array.Sort(s) ' ascending
        Dim top As Double = s(3)
        Dim second As Double = s(2)
        ' With no positive energy the result is 0 before any division.
        If top <= 0.0 Then Return 0.0
        Return Math.Max(0.0, Math.Min(1.0, (top - second) / (top + 1.0)))
    End Function

    ' Multi-scale, corner analysis
    Private Shared Function CornerEnergiesMulti(basePath As String,
                                                probePath As String,
                                                scales() As Double,
                                                Optional thresh As Integer = 40) As CornerEnergy
        ' Compares two images of one shape. Each scale sets a square corner patch side, the
        ' difference energy in each patch is divided by the patch area, and each corner keeps its
        ' highest value over all scales.
        Using b0 As New Bitmap(basePath)
            Using b1 As New Bitmap(probePath)
                Dim f = BuildDiffFrame(b0, b1)
                Dim W = f.W, H = f.H, stride = f.Stride
                Dim A = f.BaseBytes, B = f.ProbeBytes

                Dim bestTL As Double = Double.NegativeInfinity, bestTR As Double = Double.NegativeInfinity,
                bestBL As Double = Double.NegativeInfinity, bestBR As Double = Double.NegativeInfinity

                For Each s As Double In scales
                    ' Example: a 200x100 image with s = 0.1 gives side 10; s = 2 gives 200, which
                    ' is clamped to 96; s = 0.01 gives 1, which is raised to 6.
                    Dim side As Integer = CInt(Math.Ceiling(s * Math.Min(W, H)))
                    side = Math.Max(6, Math.Min(96, side))

                    Dim eTL = PatchEnergy(A, B, stride, 0, 0, side, side, thresh)
                    Dim eTR = PatchEnergy(A, B, stride, W - side, 0, side, side, thresh)
                    Dim eBL = PatchEnergy(A, B, stride, 0, H - side, side, side, thresh)
                    Dim eBR = PatchEnergy(A, B, stride, W - side, H - side, side, side, thresh)

                    Dim denom As Double = CDbl(side) * CDbl(side)
                    If denom <= 0 Then Continue For

                    Dim nTL As Double = eTL / denom
                    Dim nTR As Double = eTR / denom
                    Dim nBL As Double = eBL / denom
                    Dim nBR As Double = eBR / denom

                    If nTL > bestTL Then bestTL = nTL
                    If nTR > bestTR Then bestTR = nTR
                    If nBL > bestBL Then bestBL = nBL
                    If nBR > bestBR Then bestBR = nBR
                Next

                ' An empty scales array leaves all four corners at negative infinity, which is
                ' reported as 0.
                Return New CornerEnergy With {
                 .TL = If(Double.IsNegativeInfinity(bestTL), 0.0, bestTL),
                 .TR = If(Double.IsNegativeInfinity(bestTR), 0.0, bestTR),
                 .BL = If(Double.IsNegativeInfinity(bestBL), 0.0, bestBL),
                 .BR = If(Double.IsNegativeInfinity(bestBR), 0.0, bestBR)
                }
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Counts magenta pixels in fixed 12x12 windows at the four corners of the probe image and
    ''' subtracts the counts in the same windows of the base image, clamped at 0. Only magenta added
    ''' by the probe counts, and both images are read over their common width and height.
    ''' </summary>
    Private Shared Function CornerEnergiesMagenta12(basePath As String, probePath As String) As CornerEnergy
        Using b0 As New Bitmap(basePath), b1 As New Bitmap(probePath)
            Dim W = Math.Min(b0.Width, b1.Width)
            Dim H = Math.Min(b0.Height, b1.Height)
            ' Nothing for a structure means all-zero energies.
            If W <= 0 OrElse H <= 0 Then Return Nothing

            ' 12x12 window per corner
            Dim WN As Integer = Math.Min(12, W)
            Dim HN As Integer = Math.Min(12, H)

            ' Locking as 32bpp ARGB gives B, G, R, A bytes per pixel, the order the counting
            ' lambda reads.
            Dim d0 = b0.LockBits(New Rectangle(0, 0, W, H), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
            Dim d1 = b1.LockBits(New Rectangle(0, 0, W, H), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
            Try
                Dim s0 = d0.Stride, s1 = d1.Stride
                ' The absolute stride sizes the copy whichever way the rows are stored.
                Dim n0 As Integer = Math.Abs(s0) * H
                Dim n1 As Integer = Math.Abs(s1) * H
                Dim a0(n0 - 1) As Byte, a1(n1 - 1) As Byte
                Marshal.Copy(d0.Scan0, a0, 0, n0)
                Marshal.Copy(d1.Scan0, a1, 0, n1)

                ' local function for probe counts:
                Dim cnt = Function(bytesArr As Byte(), stride As Integer, x0 As Integer, y0 As Integer, cw As Integer, ch As Integer) As Integer

                              Dim c As Integer = 0
                              ' Windows are clipped to W and H, so a window wider than the image
                              ' counts only the pixels inside it.
                              Dim yEnd As Integer = Math.Min(y0 + ch, H) - 1
                              Dim xEnd As Integer = Math.Min(x0 + cw, W) - 1
                              For y As Integer = y0 To yEnd
                                  Dim row As Integer = y * stride
                                  For x As Integer = x0 To xEnd
                                      Dim p As Integer = row + x * 4
                                      Dim B As Byte = bytesArr(p + 0), G As Byte = bytesArr(p + 1), R As Byte = bytesArr(p + 2)
                                      If R >= 200 AndAlso G <= 40 AndAlso B >= 200 Then c += 1
                                  Next
                              Next
                              Return c
                          End Function

                ' The base counts come from a1, the probe image; the ref counts come from a0, the
                ' base image.
                Dim base00 As Integer = cnt.Invoke(a1, s1, 0, 0, WN, HN)
                Dim base01 As Integer = cnt.Invoke(a1, s1, Math.Max(0, W - WN), 0, WN, HN)
                Dim base02 As Integer = cnt.Invoke(a1, s1, 0, Math.Max(0, H - HN), WN, HN)
                Dim base11 As Integer = cnt.Invoke(a1, s1, Math.Max(0, W - WN), Math.Max(0, H - HN), WN, HN)

                Dim ref00 As Integer = cnt.Invoke(a0, s0, 0, 0, WN, HN)
                Dim ref01 As Integer = cnt.Invoke(a0, s0, Math.Max(0, W - WN), 0, WN, HN)
                Dim ref02 As Integer = cnt.Invoke(a0, s0, 0, Math.Max(0, H - HN), WN, HN)
                Dim ref11 As Integer = cnt.Invoke(a0, s0, Math.Max(0, W - WN), Math.Max(0, H - HN), WN, HN)

                Return New CornerEnergy With {
                .TL = Math.Max(0, base00 - ref00),
                .TR = Math.Max(0, base01 - ref01),
                .BL = Math.Max(0, base02 - ref02),
                .BR = Math.Max(0, base11 - ref11)
            }
            Finally
                b0.UnlockBits(d0)
                b1.UnlockBits(d1)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Scans a single image. For each corner it slides a 12x12 window over every start within
    ''' searchRadius of that corner and keeps the largest magenta count. These are absolute counts,
    ''' not differences, so any other magenta in the image counts too.
    ''' </summary>
    Private Shared Function CornerEnergiesMagenta12Single(imagePath As String,
                                                      Optional searchRadius As Integer = 24) _
                                       As CornerEnergy

        Dim res As New CornerEnergy()

        Using bmp As New Bitmap(imagePath)
            Dim W As Integer = bmp.Width, H As Integer = bmp.Height
            ' A zero-size image returns all zeros, which MaxCorner reports as TL.
            If W <= 0 OrElse H <= 0 Then Return res

            Dim data = bmp.LockBits(New Rectangle(0, 0, W, H),
                                Imaging.ImageLockMode.ReadOnly,
                                Imaging.PixelFormat.Format32bppArgb)
            Try
                Dim stride As Integer = data.Stride
                Dim n As Integer = Math.Abs(stride) * H
                Dim bytes(n - 1) As Byte
                Marshal.Copy(data.Scan0, bytes, 0, n)

                ' pink probe: R>=200, G<=40, B>=200, counted in a cw x ch window
                Dim cnt = Function(bytesArr As Byte(), strideBytes As Integer, x0 As Integer, y0 As Integer, cw As Integer, ch As Integer) As Integer
                              Dim c As Integer = 0
                              Dim yEnd As Integer = Math.Min(y0 + ch, H) - 1
                              Dim xEnd As Integer = Math.Min(x0 + cw, W) - 1

                              For y As Integer = y0 To yEnd
                                  Dim off As Integer = y * strideBytes
                                  For x As Integer = x0 To xEnd
                                      Dim B As Integer = bytesArr(off + x * 4 + 0)
                                      Dim G As Integer = bytesArr(off + x * 4 + 1)
                                      Dim R As Integer = bytesArr(off + x * 4 + 2)
                                      If R >= 200 AndAlso G <= 40 AndAlso B >= 200 Then
                                          c += 1
                                      End If
                                  Next
                              Next
                              Return c
                          End Function

                ' best 12x12 window count over every window start in the search area
                Dim best = Function(xStart As Integer, yStart As Integer, xStop As Integer, yStop As Integer) As Integer
                               Dim top As Integer = 0
                               ' Starts are clamped to 0..W-12 and 0..H-12 so each window lies
                               ' inside the image; on images narrower than 12 they clamp to 0 and
                               ' cnt clips the window.
                               Dim xa As Integer = Math.Max(0, Math.Min(xStart, W - 12))
                               Dim ya As Integer = Math.Max(0, Math.Min(yStart, H - 12))
                               Dim xb As Integer = Math.Max(0, Math.Min(xStop, W - 12))
                               Dim yb As Integer = Math.Max(0, Math.Min(yStop, H - 12))
                               ' The swap keeps the loops ascending when clamping reverses a
                               ' range, as on images smaller than the radius.
                               If xb < xa Then
                                   Dim t As Integer = xa
                                   xa = xb
                                   xb = t
                               End If
                               If yb < ya Then
                                   Dim t As Integer = ya
                                   ya = yb
                                   yb = t
                               End If
                               For y As Integer = ya To yb
                                   Dim off As Integer = y * stride
                                   For x As Integer = xa To xb
                                       ' Each corner costs up to (radius+1)^2 windows of 144
                                       ' pixels each.
                                       Dim c As Integer = cnt(bytes, stride, x, y, 12, 12)
                                       If c > top Then top = c
                                   Next
                               Next
                               Return top
                           End Function

                ' A negative radius is treated as 0, leaving one window per corner.
                Dim radius As Integer = Math.Max(0, searchRadius)

                res.TL = best(0,
                              0,
                              radius,
                              radius)

                ' Example on a 100x60 image with radius 10: start 89 and stop 99 both clamp to 88,
                ' so TR tests x = 88 only, with y from 0 to 10, while TL tests x and y from 0 to
                ' 10.
                res.TR = best(W - 1 - radius,
                              0,
                              W - 1,
                              radius)

                res.BL = best(0,
                              H - 1 - radius,
                              radius,
                              H - 1)

                res.BR = best(W - 1 - radius,
                              H - 1 - radius,
                              W - 1,
                              H - 1)

            Finally
                ' Unlocking in Finally releases the bitmap even if counting fails, before Using
                ' disposes it.
                bmp.UnlockBits(data)
            End Try
        End Using

        Return res
    End Function


    ''' <summary>
    ''' Sums the absolute B, G, R and A differences per pixel over the ww x hh patch at (x0, y0),
    ''' using one stride for both arrays. A pixel whose total is below thresh counts as 0:
    ''' differences 10, 5, 0, 20 total 35 and are dropped at the default of 40. The patch is not
    ''' clipped, so it must lie inside the image.
    ''' </summary>
    Private Shared Function PatchEnergy(b0 As Byte(), b1 As Byte(),
                                    stride As Integer,
                                    x0 As Integer, y0 As Integer,
                                    ww As Integer, hh As Integer,
                                        Optional thresh As Integer = 40) As Double
        Dim sum As Double = 0.0
        Dim x1 As Integer = x0 + ww - 1
        Dim y1 As Integer = y0 + hh - 1
        For y As Integer = y0 To y1
            Dim row As Integer = y * stride
            For x As Integer = x0 To x1
                Dim i As Integer = row + x * 4
                Dim db As Integer = Math.Abs(CInt(b1(i + 0)) - CInt(b0(i + 0)))
                Dim dg As Integer = Math.Abs(CInt(b1(i + 1)) - CInt(b0(i + 1)))
                Dim dr As Integer = Math.Abs(CInt(b1(i + 2)) - CInt(b0(i + 2)))
                Dim da As Integer = Math.Abs(CInt(b1(i + 3)) - CInt(b0(i + 3)))
                Dim e As Integer = da + dr + dg + db
                If e < thresh Then e = 0
                sum += e
            Next
        Next
        Return sum
    End Function

    ' ===================== Export helper: pinned background shape defines slide bounds =====================
    Private Shared Sub ExportWithPinnedBoundsAspect(probe As Shape,
                                                    L As Single, T As Single, W As Single, H As Single,
                                                    filePath As String,
                                                    Optional scalePxPerPoint As Double = 4.0,
                                                    Optional marginPt As Single = 18.0F,
                                                    Optional deskewDeg As Single = 0.0F)
        '' Save the original the rotation angle and name of the duplicate line
        Dim slide As Slide = CType(probe.Parent, Slide)
        ' Kept so the probe can be found again by name after the group is ungrouped, and its
        ' rotation put back.
        Dim origRot As Single = probe.Rotation
        Dim probeName As String = probe.Name

        ' Example: a probe at L=100, T=50, W=80, H=0 with a margin of 3 gives a background at 97,
        ' 47 of size 86 by 6, so even a flat line exports with some height.
        Dim bgL As Single = L - marginPt
        Dim bgT As Single = T - marginPt
        Dim bgW As Single = W + marginPt + marginPt
        Dim bgH As Single = H + marginPt + marginPt

        Dim bg As Shape = slide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, bgL, bgT, bgW, bgH)
        With bg.Fill
            ' Full transparency means the rectangle adds no visible pixels, and with its outline
            ' hidden the probe is the only drawn content.
            .Visible = MsoTriState.msoTrue
            .ForeColor.RGB = RGB(0, 0, 0)
            .Transparency = 1.0F ' invisible fill
        End With
        bg.Line.Visible = MsoTriState.msoFalse

        ' Match rotation so duplicate and background rotate identically
        bg.Rotation = origRot

        ' The positions returned for probe and bg select exactly these two shapes for Shapes.Range
        ' to group.
        Dim idx() As Integer = ShapeJson.ShapeGenerator.GetShapeIndex(New List(Of Shape) From {probe, bg}, slide).ToArray
        ' Exporting the group rather than the probe makes the image span the background rectangle,
        ' so the line's ends sit a fixed margin in from the image edges.
        Dim gTmp As Shape = slide.Shapes.Range(idx).Group()
        Dim didDeskew As Boolean = False

        Try
            ' deskewDeg is 0 when called from GetEndpointsByUnrotateCornerOvals, so that caller
            ' skips this step.
            If Math.Abs(deskewDeg) > 0.0001F Then
                gTmp.Rotation = gTmp.Rotation + deskewDeg
                didDeskew = True
            End If

            ' At 90 or 270 degrees, width and height are swapped to give the size in the shape's
            ' unrotated frame at scalePxPerPoint pixels per point.
            Dim widths As Double = If({90, 270}.Contains(origRot), gTmp.Height, gTmp.Width)
            Dim heights As Double = If({90, 270}.Contains(origRot), gTmp.Width, gTmp.Height)
            Dim pxW As Integer = CInt(Math.Round(widths * scalePxPerPoint))
            Dim pxH As Integer = CInt(Math.Round(heights * scalePxPerPoint))

            ' Export exactly once from the temp group
            gTmp.Export(filePath, PpShapeFormat.ppShapeFormatPNG)
        Finally
            ' When exit, recover the original rotation and shape's properties are crucial
            Try
                ' The deskew is undone before ungrouping, so the members come back with the
                ' rotations they had inside the group.
                If didDeskew Then gTmp.Rotation = gTmp.Rotation - deskewDeg
            Catch
            End Try
            ' Ungrouping must come before the background delete and the lookup by name, which act
            ' on single shapes.
            gTmp.Ungroup()

            ' Remove temp background, then restore probe rotation
            Try
                bg.Delete()
            Catch
            End Try

            Try
                ' A missing name throws and is ignored, leaving the rotation as it is.
                Dim origShape As Shape = slide.Shapes(probeName)
                If origShape IsNot Nothing Then origShape.Rotation = origRot
            Catch
            End Try
        End Try
    End Sub

    ' === Find topcross
    Public Shared Function IsTopCornerOfFreeForm(shp As Shape) As Boolean
        ' Returns True when the magenta-heaviest corner of the exported duplicate is top-left or
        ' bottom-right, False for top-right or bottom-left. Unlike the line probe, the duplicate
        ' is exported alone with no background margin, and window starts go only 5 pixels in.
        Dim dup As Shape = Nothing
        Dim tmpPng As String = TempPng()

        Try
            dup = shp.Duplicate()(1)
            ' Fill and outline are both magenta, so the whole filled area counts and not just the
            ' edge.
            dup.Fill.ForeColor.RGB = RGB(255, 0, 255) ' Magenta
            dup.Line.ForeColor.RGB = RGB(255, 0, 255)


            dup.Export(tmpPng, PpShapeFormat.ppShapeFormatPNG)
            Dim energies = CornerEnergiesMagenta12Single(tmpPng, 5)
            Dim hot As Corner = MaxCorner(energies)

            Return {Corner.TL, Corner.BR}.Contains(hot)

        Catch ex As Exception
            ' Errors give True, the same answer as a TL or BR hit.
            Return True
        Finally
            If dup IsNot Nothing Then
                Try : dup.Delete() : Catch : End Try
            End If
            SafeDelete(tmpPng)
        End Try
    End Function

    ' ========================= Helpers =========================
    Private Shared Function Clone32(src As Bitmap) As Bitmap
        ' Redraws into a 32bpp ARGB bitmap, so any source format yields the B, G, R, A byte layout
        ' that the diff loops read.
        Dim bmp As New Bitmap(src.Width, src.Height, Imaging.PixelFormat.Format32bppArgb)
        Using g = Graphics.FromImage(bmp)
            g.DrawImageUnscaled(src, 0, 0)
        End Using
        Return bmp
    End Function


    ''' <summary>
    ''' Crops both clones to their shared width and height and copies the locked pixels into managed
    ''' arrays, so the returned frame stays usable after the bitmaps are disposed.
    ''' </summary>
    Private Shared Function BuildDiffFrame(baseImg As Bitmap, probeImg As Bitmap) As DiffFrame
        Dim W As Integer = Math.Min(baseImg.Width, probeImg.Width)
        Dim H As Integer = Math.Min(baseImg.Height, probeImg.Height)
        Using bf As Bitmap = Clone32(baseImg)
            Using pf As Bitmap = Clone32(probeImg)
                Dim r As Rectangle = New Rectangle(0, 0, W, H)
                Dim bd0 = bf.LockBits(r, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
                Dim bd1 = pf.LockBits(r, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
                Try
                    Dim stride As Integer = bd0.Stride
                    Dim n As Integer = Math.Abs(stride) * H
                    Dim b0(n - 1) As Byte, b1(n - 1) As Byte
                    Marshal.Copy(bd0.Scan0, b0, 0, n)
                    Marshal.Copy(bd1.Scan0, b1, 0, n)
                    Return New DiffFrame With {.W = W, .H = H, .Stride = stride, .BaseBytes = b0, .ProbeBytes = b1}
                Finally
                    bf.UnlockBits(bd0)
                    pf.UnlockBits(bd1)
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Pixel buffers for PatchEnergy: index y*Stride + x*4 addresses pixel (x, y) in both arrays.
    ''' </summary>
    Private Structure DiffFrame
        Public W, H, Stride As Integer
        Public BaseBytes, ProbeBytes As Byte()
    End Structure


    Private Shared Function DuplicateSingle(shp As Shape) As Shape
        Try
            ' Duplicate returns a range and item 1 is the single copy. Any failure returns
            ' Nothing, which the caller turns into the fallback result.
            Return shp.Duplicate()(1) ' 1-based index
        Catch
            Return Nothing
        End Try
    End Function

    Private Shared Function TempPng() As String
        ' A fresh GUID name on each call keeps concurrent probes from sharing a file.
        Return System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.Guid.NewGuid().ToString() & ".png")
    End Function

    Private Shared Sub SafeDelete(path As String)
        Try
            ' Empty or missing paths are skipped and delete errors are swallowed, so cleanup never
            ' throws out of a Finally block.
            If Not String.IsNullOrEmpty(path) AndAlso System.IO.File.Exists(path) Then System.IO.File.Delete(path)
        Catch : End Try

    End Sub

End Class
