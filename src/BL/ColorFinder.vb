Namespace BL
''' <summary>
'''     This class finds the closest color name given an arbitrary color.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ColorFinder
    ''' <summary>
    '''     A dictionary used to house all known colors.
    ''' </summary>
    Public Shared ColorNames As New Dictionary(Of Color, String)

    ''' <summary>
    '''     A list used for compiling a sorted list of their difference from the unknown color.
    ''' </summary>
    Public Shared distList As New List(Of ColorDistance)

    ''' <summary>
    ''' number of distance to color to be consider to call it exact and no "~" get displayed
    ''' </summary>
    Private Shared distanceToColorToCallItExact As Integer = 10

    ''' <summary>
    '''     Initializes a new instance of the ColorFinder class.
    ''' </summary>
    Public Sub New()
        ' The instance holds no state of its own. This only fills the Shared table, which
        ' GetClosestColorName also loads on demand, so creating an instance is never required
        ' before calling the Shared methods. Creating several instances is harmless because
        ' AddColors returns at once once the table has entries.
        AddColors()
    End Sub

    ''' <summary>
    '''     Finds the closest known color to the given color.
    ''' </summary>
    ''' <param name="colorToTest">The given color</param>
    ''' <returns>The name of the found color</returns>
    Public Shared Function GetClosestColorName(colorToTest As String, Optional addTildeIfNotExact As Boolean = True) As String
        ' Building ColorDef sits outside the Try below. Any exception thrown while reading
        ' colorToTest reaches the caller instead of becoming "", unlike failures inside the Color
        ' overload.
        Dim clsColor As New QuaveVan.Features.Colors.ColorExtensions.ColorDef(colorToTest)
        ' The parsed value is passed on as a Color. From this point the same rules apply as for a
        ' direct Color argument, including the equality rules for an exact match.
        Return GetClosestColorName(clsColor.Colour,
                                   addTildeIfNotExact)
    End Function

    ''' <summary>
    '''     Finds the closest known color to the given color.
    ''' </summary>
    ''' <param name="colorToTest">The given color</param>
    ''' <returns>The name of the found color</returns>
    Public Shared Function GetClosestColorName(colorToTest As Color, Optional addTildeIfNotExact As Boolean = True) As String
        ' Starting from "" serves two purposes. It lets the tilde branch and the name lookup both
        ' append to one string. It is also what the caller receives if anything below throws.
        Dim colorName As String = ""

        ' Loading, lookup, sorting and indexing all sit inside this Try. Any failure there, such
        ' as indexing distList(0) when the list is empty or a missing key, ends as an empty result
        ' rather than an exception.
        Try
            'get all color in library.
            Call ColorFinder.AddColors()

            'Does it already exist in the list?
            If (ColorNames.ContainsKey(colorToTest)) Then
                ' The exact hit is found by Color equality, not by comparing ToArgb values.
                ' System.Drawing.Color equality also compares alpha, name and known-colour state.
                ' The keys are built with FromArgb(r, g, b), so they are unnamed colours with
                ' alpha 255. A named colour such as Color.Red, or any colour with alpha other than
                ' 255, misses here even when its RGB matches a key, and falls through to the
                ' nearest-colour scan. An exact hit never gets a tilde, whatever
                ' addTildeIfNotExact says. It also leaves distList holding the previous call's
                ' results.
                colorName = ColorNames(colorToTest)
            Else
                '3. Clear out previous result
                distList.Clear()

                '4. Loop through every known color and get its distance
                '   from our unknown color and add it to the list
                For Each col As Drawing.Color In ColorNames.Keys
                    ' Every known colour is measured on each miss, so the list ends with
                    ' ColorNames.Count entries, several hundred per call. The cost grows linearly
                    ' with the size of the table. OrderBy is a stable sort, so among equal
                    ' distances the winner is whichever colour came first when enumerating
                    ' ColorNames.Keys.
                    Dim dist As New ColorDistance(col, colorToTest)
                    ' distList is Shared, so its contents belong to whichever call last reached
                    ' this loop. It was cleared just above, so results from an earlier miss never
                    ' mix into this sort.
                    distList.Add(dist)
                Next

                '5. Sort list
                distList = (From d In distList Order By d.Distance).ToList()

                '6. Take first result, which will have the lowest difference    
                If addTildeIfNotExact = True AndAlso distList(0).Distance > distanceToColorToCallItExact Then
                    ' The test is strictly greater than distanceToColorToCallItExact (10). A best
                    ' distance of exactly 10 still reads as exact with no tilde, while 11 gives
                    ' "~Name". When addTildeIfNotExact is False, a tilde is never added, however
                    ' far away the nearest colour is.
                    colorName = "~"
                End If

                ' The "+=" appends onto either "" or "~", giving "Name" or "~Name". The lookup
                ' only works if distList(0).Color is one of the keys handed to ColorDistance in
                ' the loop. If it is not, the KeyNotFoundException is caught and the result is "".
                colorName += ColorNames(distList(0).Color)
            End If
        Catch ex As Exception
            ' Every exception type is swallowed here, so callers cannot tell a failed lookup apart
            ' from one they never made. Both come back as "".
            colorName = ""
        End Try

        ' The result is one of three forms: "" after any failure, the bare name for an exact key
        ' hit or a near miss, or "~" plus the name when the nearest colour lies beyond the
        ' threshold and the flag is on.
        Return colorName
    End Function

    ''' <summary>
    '''     This method adds all known colors to the color list.
    ''' </summary>
    Private Shared Sub AddColors()
        ' This guard is required, not only a speed-up. Dictionary.Add throws ArgumentException on
        ' a key that is already present, so a second full load would fail on the first entry.
        ' Inside GetClosestColorName that exception is caught, which would turn every later lookup
        ' into "". Called from the constructor, it would throw out of New instead. The check is
        ' only on Count > 0, so if a load ever stopped partway (for example on a duplicate RGB
        ' entry further down the list), the remaining colours would never be added by later calls.
        ' Every entry below must therefore use a distinct RGB triple.
        If ColorNames.Count > 0 Then Exit Sub 'this cut time in half if already loaded

        '1 Setup the dictionary by adding all the knowns colors

        'Dictionary Color Code Chart  
        '-----------------------------
        'Red: 0, Green: 0, Blue: 0 Hex: 000000 Name: Black 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 0), "Black")
        'Red: 0, Green: 0, Blue: 128 Hex: 000080 Name: Navy blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 128), "Navy blue")
        'Red: 0, Green: 0, Blue: 139 Hex: 00008B Name: Dark blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 139), "Dark blue")
        'Red: 0, Green: 0, Blue: 156 Hex: 00009C Name: Duke blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 156), "Duke blue")
        'Red: 0, Green: 0, Blue: 205 Hex: 0000CD Name: Medium blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 205), "Medium blue")
        'Red: 0, Green: 0, Blue: 255 Hex: 0000FF Name: Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 0, 255), "Blue")
        'Red: 0, Green: 15, Blue: 137 Hex: 000F89 Name: Phthalo blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 15, 137), "Phthalo blue")
        'Red: 0, Green: 20, Blue: 168 Hex: 0014A8 Name: Zaffre 
        ColorNames.Add(Drawing.Color.FromArgb(0, 20, 168), "Zaffre")
        'Red: 0, Green: 33, Blue: 71 Hex: 002147 Name: Oxford Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 33, 71), "Oxford Blue")
        'Red: 0, Green: 46, Blue: 99 Hex: 002E63 Name: Cool black 
        ColorNames.Add(Drawing.Color.FromArgb(0, 46, 99), "Cool black")
        'Red: 0, Green: 47, Blue: 167 Hex: 002FA7 Name: International Klein Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 47, 167), "International Klein Blue")
        'Red: 0, Green: 49, Blue: 83 Hex: 003153 Name: Prussian blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 49, 83), "Prussian blue")
        'Red: 0, Green: 51, Blue: 102 Hex: 003366 Name: Dark midnight blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 51, 102), "Dark midnight blue")
        'Red: 0, Green: 51, Blue: 153 Hex: 003399 Name: Dark powder blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 51, 153), "Dark powder blue")
        'Red: 0, Green: 51, Blue: 170 Hex: 0033AA Name: UA blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 51, 170), "UA blue")
        'Red: 0, Green: 56, Blue: 168 Hex: 0038A8 Name: Royal azure 
        ColorNames.Add(Drawing.Color.FromArgb(0, 56, 168), "Royal azure")
        'Red: 0, Green: 64, Blue: 64 Hex: 004040 Name: Rich black 
        ColorNames.Add(Drawing.Color.FromArgb(0, 64, 64), "Rich black")
        'Red: 0, Green: 66, Blue: 37 Hex: 004225 Name: British racing green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 66, 37), "British racing green")
        'Red: 0, Green: 66, Blue: 66 Hex: 004242 Name: Warm black 
        ColorNames.Add(Drawing.Color.FromArgb(0, 66, 66), "Warm black")
        'Red: 0, Green: 71, Blue: 171 Hex: 0047AB Name: Cobalt 
        ColorNames.Add(Drawing.Color.FromArgb(0, 71, 171), "Cobalt")
        'Red: 0, Green: 73, Blue: 83 Hex: 004953 Name: Midnight green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 73, 83), "Midnight green")
        'Red: 0, Green: 75, Blue: 73 Hex: 004B49 Name: Deep jungle green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 75, 73), "Deep jungle green")
        'Red: 0, Green: 84, Blue: 180 Hex: 0054B4 Name: Medium teal blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 84, 180), "Medium teal blue")
        'Red: 0, Green: 86, Blue: 63 Hex: 00563F Name: Sacramento State green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 86, 63), "Sacramento State green")
        'Red: 0, Green: 102, Blue: 0 Hex: 006600 Name: Pakistan green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 102, 0), "Pakistan green")
        'Red: 0, Green: 103, Blue: 165 Hex: 0067A5 Name: Medium Persian blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 103, 165), "Medium Persian blue")
        'Red: 0, Green: 105, Blue: 62 Hex: 00693E Name: Dartmouth green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 105, 62), "Dartmouth green")
        'Red: 0, Green: 105, Blue: 148 Hex: 006994 Name: Sea blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 105, 148), "Sea blue")
        'Red: 0, Green: 106, Blue: 78 Hex: 006A4E Name: Bottle green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 106, 78), "Bottle green")
        'Red: 0, Green: 107, Blue: 60 Hex: 006B3C Name: Cadmium green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 107, 60), "Cadmium green")
        'Red: 0, Green: 109, Blue: 91 Hex: 006D5B Name: Teal green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 109, 91), "Teal green")
        'Red: 0, Green: 112, Blue: 255 Hex: 0070FF Name: Brandeis blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 112, 255), "Brandeis blue")
        'Red: 0, Green: 114, Blue: 187 Hex: 0072BB Name: French blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 114, 187), "French blue")
        'Red: 0, Green: 115, Blue: 207 Hex: 0073CF Name: True Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 115, 207), "True Blue")
        'Red: 0, Green: 116, Blue: 116 Hex: 007474 Name: Skobeloff 
        ColorNames.Add(Drawing.Color.FromArgb(0, 116, 116), "Skobeloff")
        'Red: 0, Green: 117, Blue: 94 Hex: 00755E Name: Tropical rain forest 
        ColorNames.Add(Drawing.Color.FromArgb(0, 117, 94), "Tropical rain forest")
        'Red: 0, Green: 119, Blue: 190 Hex: 0077BE Name: Ocean Boat Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 119, 190), "Ocean Boat Blue")
        'Red: 0, Green: 122, Blue: 165 Hex: 007AA5 Name: CG Blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 122, 165), "CG Blue")
        'Red: 0, Green: 123, Blue: 167 Hex: 007BA7 Name: Cerulean 
        ColorNames.Add(Drawing.Color.FromArgb(0, 123, 167), "Cerulean")
        'Red: 0, Green: 127, Blue: 255 Hex: 007FFF Name: Azure 
        ColorNames.Add(Drawing.Color.FromArgb(0, 127, 255), "Azure")
        'Red: 0, Green: 128, Blue: 0 Hex: 008000 Name: Office green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 128, 0), "Office green")
        'Red: 0, Green: 128, Blue: 128 Hex: 008080 Name: Teal 
        ColorNames.Add(Drawing.Color.FromArgb(0, 128, 128), "Teal")
        'Red: 0, Green: 139, Blue: 139 Hex: 008B8B Name: Dark cyan 
        ColorNames.Add(Drawing.Color.FromArgb(0, 139, 139), "Dark cyan")
        'Red: 0, Green: 144, Blue: 0 Hex: 009000 Name: Islamic green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 144, 0), "Islamic green")
        'Red: 0, Green: 149, Blue: 182 Hex: 0095B6 Name: Bondi blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 149, 182), "Bondi blue")
        'Red: 0, Green: 158, Blue: 96 Hex: 009E60 Name: Shamrock green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 158, 96), "Shamrock green")
        'Red: 0, Green: 168, Blue: 107 Hex: 00A86B Name: Jade 
        ColorNames.Add(Drawing.Color.FromArgb(0, 168, 107), "Jade")
        'Red: 0, Green: 191, Blue: 255 Hex: 00BFFF Name: Deep sky blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 191, 255), "Deep sky blue")
        'Red: 0, Green: 204, Blue: 153 Hex: 00CC99 Name: Caribbean green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 204, 153), "Caribbean green")
        'Red: 0, Green: 206, Blue: 209 Hex: 00CED1 Name: Dark turquoise 
        ColorNames.Add(Drawing.Color.FromArgb(0, 206, 209), "Dark turquoise")
        'Red: 0, Green: 250, Blue: 154 Hex: 00FA9A Name: Medium spring green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 250, 154), "Medium spring green")
        'Red: 0, Green: 255, Blue: 0 Hex: 00FF00 Name: Green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 255, 0), "Green")
        'Red: 0, Green: 255, Blue: 127 Hex: 00FF7F Name: Spring green 
        ColorNames.Add(Drawing.Color.FromArgb(0, 255, 127), "Spring green")
        'Red: 0, Green: 255, Blue: 239 Hex: 00FFEF Name: Turquoise blue 
        ColorNames.Add(Drawing.Color.FromArgb(0, 255, 239), "Turquoise blue")
        'Red: 0, Green: 255, Blue: 255 Hex: 00FFFF Name: Cyan 
        ColorNames.Add(Drawing.Color.FromArgb(0, 255, 255), "Cyan")
        'Red: 1, Green: 50, Blue: 32 Hex: 013220 Name: Dark green 
        ColorNames.Add(Drawing.Color.FromArgb(1, 50, 32), "Dark green")
        'Red: 1, Green: 68, Blue: 33 Hex: 014421 Name: UP Forest green 
        ColorNames.Add(Drawing.Color.FromArgb(1, 68, 33), "UP Forest green")
        'Red: 1, Green: 121, Blue: 111 Hex: 01796F Name: Pine green 
        ColorNames.Add(Drawing.Color.FromArgb(1, 121, 111), "Pine green")
        'Red: 3, Green: 80, Blue: 150 Hex: 035096 Name: Medium electric blue 
        ColorNames.Add(Drawing.Color.FromArgb(3, 80, 150), "Medium electric blue")
        'Red: 3, Green: 192, Blue: 60 Hex: 03C03C Name: Dark pastel green 
        ColorNames.Add(Drawing.Color.FromArgb(3, 192, 60), "Dark pastel green")
        'Red: 5, Green: 144, Blue: 51 Hex: 059033 Name: North Texas Green 
        ColorNames.Add(Drawing.Color.FromArgb(5, 144, 51), "North Texas Green")
        'Red: 8, Green: 69, Blue: 126 Hex: 08457E Name: Dark cerulean 
        ColorNames.Add(Drawing.Color.FromArgb(8, 69, 126), "Dark cerulean")
        'Red: 8, Green: 120, Blue: 48 Hex: 087830 Name: La Salle Green 
        ColorNames.Add(Drawing.Color.FromArgb(8, 120, 48), "La Salle Green")
        'Red: 8, Green: 146, Blue: 208 Hex: 0892D0 Name: Rich electric blue 
        ColorNames.Add(Drawing.Color.FromArgb(8, 146, 208), "Rich electric blue")
        'Red: 8, Green: 232, Blue: 222 Hex: 08E8DE Name: Bright turquoise 
        ColorNames.Add(Drawing.Color.FromArgb(8, 232, 222), "Bright turquoise")
        'Red: 10, Green: 186, Blue: 181 Hex: 0ABAB5 Name: Tiffany Blue 
        ColorNames.Add(Drawing.Color.FromArgb(10, 186, 181), "Tiffany Blue")
        'Red: 11, Green: 218, Blue: 81 Hex: 0BDA51 Name: Malachite 
        ColorNames.Add(Drawing.Color.FromArgb(11, 218, 81), "Malachite")
        'Red: 13, Green: 152, Blue: 186 Hex: 0D98BA Name: Blue green 
        ColorNames.Add(Drawing.Color.FromArgb(13, 152, 186), "Blue green")
        'Red: 15, Green: 15, Blue: 15 Hex: 0F0F0F Name: Onyx 
        ColorNames.Add(Drawing.Color.FromArgb(15, 15, 15), "Onyx")
        'Red: 15, Green: 77, Blue: 146 Hex: 0F4D92 Name: Yale Blue 
        ColorNames.Add(Drawing.Color.FromArgb(15, 77, 146), "Yale Blue")
        'Red: 15, Green: 82, Blue: 186 Hex: 0F52BA Name: Sapphire 
        ColorNames.Add(Drawing.Color.FromArgb(15, 82, 186), "Sapphire")
        'Red: 15, Green: 192, Blue: 252 Hex: 0FC0FC Name: Spiro Disco Ball 
        ColorNames.Add(Drawing.Color.FromArgb(15, 192, 252), "Spiro Disco Ball")
        'Red: 16, Green: 12, Blue: 8 Hex: 100C08 Name: Smoky black 
        ColorNames.Add(Drawing.Color.FromArgb(16, 12, 8), "Smoky black")
        'Red: 16, Green: 52, Blue: 166 Hex: 1034A6 Name: Egyptian blue 
        ColorNames.Add(Drawing.Color.FromArgb(16, 52, 166), "Egyptian blue")
        'Red: 17, Green: 100, Blue: 180 Hex: 1164B4 Name: Green Blue 
        ColorNames.Add(Drawing.Color.FromArgb(17, 100, 180), "Green Blue")
        'Red: 18, Green: 10, Blue: 143 Hex: 120A8F Name: Ultramarine 
        ColorNames.Add(Drawing.Color.FromArgb(18, 10, 143), "Ultramarine")
        'Red: 18, Green: 53, Blue: 36 Hex: 123524 Name: Phthalo green 
        ColorNames.Add(Drawing.Color.FromArgb(18, 53, 36), "Phthalo green")
        'Red: 19, Green: 136, Blue: 8 Hex: 138808 Name: India green 
        ColorNames.Add(Drawing.Color.FromArgb(19, 136, 8), "India green")
        'Red: 21, Green: 96, Blue: 189 Hex: 1560BD Name: Denim 
        ColorNames.Add(Drawing.Color.FromArgb(21, 96, 189), "Denim")
        'Red: 23, Green: 114, Blue: 69 Hex: 177245 Name: Dark spring green 
        ColorNames.Add(Drawing.Color.FromArgb(23, 114, 69), "Dark spring green")
        'Red: 24, Green: 69, Blue: 59 Hex: 18453B Name: MSU Green 
        ColorNames.Add(Drawing.Color.FromArgb(24, 69, 59), "MSU Green")
        'Red: 25, Green: 25, Blue: 112 Hex: 191970 Name: Midnight blue 
        ColorNames.Add(Drawing.Color.FromArgb(25, 25, 112), "Midnight blue")
        'Red: 25, Green: 89, Blue: 5 Hex: 195905 Name: Lincoln green 
        ColorNames.Add(Drawing.Color.FromArgb(25, 89, 5), "Lincoln green")
        'Red: 26, Green: 36, Blue: 33 Hex: 1A2421 Name: Dark jungle green 
        ColorNames.Add(Drawing.Color.FromArgb(26, 36, 33), "Dark jungle green")
        'Red: 28, Green: 53, Blue: 45 Hex: 1C352D Name: Medium jungle green 
        ColorNames.Add(Drawing.Color.FromArgb(28, 53, 45), "Medium jungle green")
        'Red: 28, Green: 57, Blue: 187 Hex: 1C39BB Name: Persian blue 
        ColorNames.Add(Drawing.Color.FromArgb(28, 57, 187), "Persian blue")
        'Red: 28, Green: 169, Blue: 201 Hex: 1CA9C9 Name: Pacific Blue 
        ColorNames.Add(Drawing.Color.FromArgb(28, 169, 201), "Pacific Blue")
        'Red: 29, Green: 172, Blue: 214 Hex: 1DACD6 Name: Bright cerulean 
        ColorNames.Add(Drawing.Color.FromArgb(29, 172, 214), "Bright cerulean")
        'Red: 30, Green: 77, Blue: 43 Hex: 1E4D2B Name: Cal Poly Pomona green 
        ColorNames.Add(Drawing.Color.FromArgb(30, 77, 43), "Cal Poly Pomona green")
        'Red: 30, Green: 144, Blue: 255 Hex: 1E90FF Name: Dodger blue 
        ColorNames.Add(Drawing.Color.FromArgb(30, 144, 255), "Dodger blue")
        'Red: 31, Green: 206, Blue: 203 Hex: 1FCECB Name: Robin's Egg Blue 
        ColorNames.Add(Drawing.Color.FromArgb(31, 206, 203), "Robin's Egg Blue")
        'Red: 32, Green: 178, Blue: 170 Hex: 20B2AA Name: Light sea green 
        ColorNames.Add(Drawing.Color.FromArgb(32, 178, 170), "Light sea green")
        'Red: 33, Green: 66, Blue: 30 Hex: 21421E Name: Myrtle 
        ColorNames.Add(Drawing.Color.FromArgb(33, 66, 30), "Myrtle")
        'Red: 33, Green: 171, Blue: 205 Hex: 21ABCD Name: Ball Blue 
        ColorNames.Add(Drawing.Color.FromArgb(33, 171, 205), "Ball Blue")
        'Red: 34, Green: 139, Blue: 34 Hex: 228B22 Name: Forest green 
        ColorNames.Add(Drawing.Color.FromArgb(34, 139, 34), "Forest green")
        'Red: 35, Green: 41, Blue: 122 Hex: 23297A Name: Saint Patrick Blue 
        ColorNames.Add(Drawing.Color.FromArgb(35, 41, 122), "Saint Patrick Blue")
        'Red: 38, Green: 97, Blue: 156 Hex: 26619C Name: Lapis lazuli 
        ColorNames.Add(Drawing.Color.FromArgb(38, 97, 156), "Lapis lazuli")
        'Red: 39, Green: 59, Blue: 226 Hex: 273BE2 Name: Palatinate blue 
        ColorNames.Add(Drawing.Color.FromArgb(39, 59, 226), "Palatinate blue")
        'Red: 41, Green: 171, Blue: 135 Hex: 29AB87 Name: Jungle green 
        ColorNames.Add(Drawing.Color.FromArgb(41, 171, 135), "Jungle green")
        'Red: 42, Green: 82, Blue: 190 Hex: 2A52BE Name: Cerulean blue 
        ColorNames.Add(Drawing.Color.FromArgb(42, 82, 190), "Cerulean blue")
        'Red: 42, Green: 128, Blue: 0 Hex: 2A8000 Name: Napier green 
        ColorNames.Add(Drawing.Color.FromArgb(42, 128, 0), "Napier green")
        'Red: 44, Green: 22, Blue: 8 Hex: 2C1608 Name: Zinnwaldite brown 
        ColorNames.Add(Drawing.Color.FromArgb(44, 22, 8), "Zinnwaldite brown")
        'Red: 46, Green: 139, Blue: 87 Hex: 2E8B57 Name: Sea green 
        ColorNames.Add(Drawing.Color.FromArgb(46, 139, 87), "Sea green")
        'Red: 47, Green: 79, Blue: 79 Hex: 2F4F4F Name: Dark slate gray 
        ColorNames.Add(Drawing.Color.FromArgb(47, 79, 79), "Dark slate gray")
        'Red: 48, Green: 186, Blue: 143 Hex: 30BA8F Name: Mountain Meadow 
        ColorNames.Add(Drawing.Color.FromArgb(48, 186, 143), "Mountain Meadow")
        'Red: 48, Green: 213, Blue: 200 Hex: 30D5C8 Name: Turquoise 
        ColorNames.Add(Drawing.Color.FromArgb(48, 213, 200), "Turquoise")
        'Red: 49, Green: 140, Blue: 231 Hex: 318CE7 Name: Bleu de France 
        ColorNames.Add(Drawing.Color.FromArgb(49, 140, 231), "Bleu de France")
        'Red: 50, Green: 18, Blue: 122 Hex: 32127A Name: Persian indigo 
        ColorNames.Add(Drawing.Color.FromArgb(50, 18, 122), "Persian indigo")
        'Red: 50, Green: 20, Blue: 20 Hex: 321414 Name: Seal brown 
        ColorNames.Add(Drawing.Color.FromArgb(50, 20, 20), "Seal brown")
        'Red: 50, Green: 74, Blue: 178 Hex: 324AB2 Name: Violet Blue 
        ColorNames.Add(Drawing.Color.FromArgb(50, 74, 178), "Violet Blue")
        'Red: 50, Green: 205, Blue: 50 Hex: 32CD32 Name: Lime green 
        ColorNames.Add(Drawing.Color.FromArgb(50, 205, 50), "Lime green")
        'Red: 53, Green: 94, Blue: 59 Hex: 355E3B Name: Hunter green 
        ColorNames.Add(Drawing.Color.FromArgb(53, 94, 59), "Hunter green")
        'Red: 54, Green: 69, Blue: 79 Hex: 36454F Name: Charcoal 
        ColorNames.Add(Drawing.Color.FromArgb(54, 69, 79), "Charcoal")
        'Red: 54, Green: 117, Blue: 136 Hex: 367588 Name: Teal blue 
        ColorNames.Add(Drawing.Color.FromArgb(54, 117, 136), "Teal blue")
        'Red: 57, Green: 255, Blue: 20 Hex: 39FF14 Name: Neon green 
        ColorNames.Add(Drawing.Color.FromArgb(57, 255, 20), "Neon green")
        'Red: 60, Green: 20, Blue: 20 Hex: 3C1414 Name: Dark sienna 
        ColorNames.Add(Drawing.Color.FromArgb(60, 20, 20), "Dark sienna")
        'Red: 60, Green: 179, Blue: 113 Hex: 3CB371 Name: Medium sea green 
        ColorNames.Add(Drawing.Color.FromArgb(60, 179, 113), "Medium sea green")
        'Red: 60, Green: 208, Blue: 112 Hex: 3CD070 Name: UFO Green 
        ColorNames.Add(Drawing.Color.FromArgb(60, 208, 112), "UFO Green")
        'Red: 61, Green: 43, Blue: 31 Hex: 3D2B1F Name: Bistre 
        ColorNames.Add(Drawing.Color.FromArgb(61, 43, 31), "Bistre")
        'Red: 62, Green: 180, Blue: 137 Hex: 3EB489 Name: Mint 
        ColorNames.Add(Drawing.Color.FromArgb(62, 180, 137), "Mint")
        'Red: 63, Green: 0, Blue: 255 Hex: 3F00FF Name: Electric ultramarine 
        ColorNames.Add(Drawing.Color.FromArgb(63, 0, 255), "Electric ultramarine")
        'Red: 63, Green: 255, Blue: 0 Hex: 3FFF00 Name: Harlequin 
        ColorNames.Add(Drawing.Color.FromArgb(63, 255, 0), "Harlequin")
        'Red: 64, Green: 130, Blue: 109 Hex: 40826D Name: Viridian 
        ColorNames.Add(Drawing.Color.FromArgb(64, 130, 109), "Viridian")
        'Red: 65, Green: 72, Blue: 51 Hex: 414833 Name: Rifle green 
        ColorNames.Add(Drawing.Color.FromArgb(65, 72, 51), "Rifle green")
        'Red: 65, Green: 74, Blue: 76 Hex: 414A4C Name: Outer Space 
        ColorNames.Add(Drawing.Color.FromArgb(65, 74, 76), "Outer Space")
        'Red: 65, Green: 102, Blue: 245 Hex: 4166F5 Name: Ultramarine blue 
        ColorNames.Add(Drawing.Color.FromArgb(65, 102, 245), "Ultramarine blue")
        'Red: 65, Green: 105, Blue: 225 Hex: 4169E1 Name: Royal blue 
        ColorNames.Add(Drawing.Color.FromArgb(65, 105, 225), "Royal blue")
        'Red: 65, Green: 125, Blue: 193 Hex: 417DC1 Name: Tufts Blue 
        ColorNames.Add(Drawing.Color.FromArgb(65, 125, 193), "Tufts Blue")
        'Red: 67, Green: 179, Blue: 174 Hex: 43B3AE Name: Verdigris 
        ColorNames.Add(Drawing.Color.FromArgb(67, 179, 174), "Verdigris")
        'Red: 68, Green: 108, Blue: 207 Hex: 446CCF Name: Han blue 
        ColorNames.Add(Drawing.Color.FromArgb(68, 108, 207), "Han blue")
        'Red: 69, Green: 206, Blue: 162 Hex: 45CEA2 Name: Shamrock 
        ColorNames.Add(Drawing.Color.FromArgb(69, 206, 162), "Shamrock")
        'Red: 70, Green: 89, Blue: 69 Hex: 465945 Name: Gray asparagus 
        ColorNames.Add(Drawing.Color.FromArgb(70, 89, 69), "Gray asparagus")
        'Red: 70, Green: 130, Blue: 180 Hex: 4682B4 Name: Steel blue 
        ColorNames.Add(Drawing.Color.FromArgb(70, 130, 180), "Steel blue")
        'Red: 72, Green: 6, Blue: 7 Hex: 480607 Name: Bulgarian rose 
        ColorNames.Add(Drawing.Color.FromArgb(72, 6, 7), "Bulgarian rose")
        'Red: 72, Green: 60, Blue: 50 Hex: 483C32 Name: Taupe 
        ColorNames.Add(Drawing.Color.FromArgb(72, 60, 50), "Taupe")
        'Red: 72, Green: 61, Blue: 139 Hex: 483D8B Name: Dark slate blue 
        ColorNames.Add(Drawing.Color.FromArgb(72, 61, 139), "Dark slate blue")
        'Red: 72, Green: 209, Blue: 204 Hex: 48D1CC Name: Medium turquoise 
        ColorNames.Add(Drawing.Color.FromArgb(72, 209, 204), "Medium turquoise")
        'Red: 73, Green: 121, Blue: 107 Hex: 49796B Name: Hooker green 
        ColorNames.Add(Drawing.Color.FromArgb(73, 121, 107), "Hooker green")
        'Red: 73, Green: 151, Blue: 208 Hex: 4997D0 Name: Celestial blue 
        ColorNames.Add(Drawing.Color.FromArgb(73, 151, 208), "Celestial blue")
        'Red: 75, Green: 0, Blue: 130 Hex: 4B0082 Name: Indigo 
        ColorNames.Add(Drawing.Color.FromArgb(75, 0, 130), "Indigo")
        'Red: 75, Green: 54, Blue: 33 Hex: 4B3621 Name: Café noir 
        ColorNames.Add(Drawing.Color.FromArgb(75, 54, 33), "Café noir")
        'Red: 75, Green: 83, Blue: 32 Hex: 4B5320 Name: Army green 
        ColorNames.Add(Drawing.Color.FromArgb(75, 83, 32), "Army green")
        'Red: 76, Green: 187, Blue: 23 Hex: 4CBB17 Name: Kelly green 
        ColorNames.Add(Drawing.Color.FromArgb(76, 187, 23), "Kelly green")
        'Red: 77, Green: 93, Blue: 83 Hex: 4D5D53 Name: Feldgrau 
        ColorNames.Add(Drawing.Color.FromArgb(77, 93, 83), "Feldgrau")
        'Red: 79, Green: 121, Blue: 66 Hex: 4F7942 Name: Fern green 
        ColorNames.Add(Drawing.Color.FromArgb(79, 121, 66), "Fern green")
        'Red: 80, Green: 64, Blue: 77 Hex: 50404D Name: Purple taupe 
        ColorNames.Add(Drawing.Color.FromArgb(80, 64, 77), "Purple taupe")
        'Red: 80, Green: 125, Blue: 42 Hex: 507D2A Name: Sap green 
        ColorNames.Add(Drawing.Color.FromArgb(80, 125, 42), "Sap green")
        'Red: 80, Green: 200, Blue: 120 Hex: 50C878 Name: Emerald 
        ColorNames.Add(Drawing.Color.FromArgb(80, 200, 120), "Emerald")
        'Red: 82, Green: 24, Blue: 250 Hex: 5218FA Name: Han purple 
        ColorNames.Add(Drawing.Color.FromArgb(82, 24, 250), "Han purple")
        'Red: 83, Green: 75, Blue: 79 Hex: 534B4F Name: Liver 
        ColorNames.Add(Drawing.Color.FromArgb(83, 75, 79), "Liver")
        'Red: 83, Green: 104, Blue: 114 Hex: 536872 Name: Cadet 
        ColorNames.Add(Drawing.Color.FromArgb(83, 104, 114), "Cadet")
        'Red: 83, Green: 104, Blue: 120 Hex: 536878 Name: Dark electric blue 
        ColorNames.Add(Drawing.Color.FromArgb(83, 104, 120), "Dark electric blue")
        'Red: 83, Green: 104, Blue: 149 Hex: 536895 Name: UCLA Blue 
        ColorNames.Add(Drawing.Color.FromArgb(83, 104, 149), "UCLA Blue")
        'Red: 85, Green: 85, Blue: 85 Hex: 555555 Name: Davy grey 
        ColorNames.Add(Drawing.Color.FromArgb(85, 85, 85), "Davy grey")
        'Red: 85, Green: 107, Blue: 47 Hex: 556B2F Name: Dark olive green 
        ColorNames.Add(Drawing.Color.FromArgb(85, 107, 47), "Dark olive green")
        'Red: 86, Green: 3, Blue: 25 Hex: 560319 Name: Dark scarlet 
        ColorNames.Add(Drawing.Color.FromArgb(86, 3, 25), "Dark scarlet")
        'Red: 89, Green: 39, Blue: 32 Hex: 592720 Name: Caput mortuum 
        ColorNames.Add(Drawing.Color.FromArgb(89, 39, 32), "Caput mortuum")
        'Red: 90, Green: 79, Blue: 207 Hex: 5A4FCF Name: Iris 
        ColorNames.Add(Drawing.Color.FromArgb(90, 79, 207), "Iris")
        'Red: 91, Green: 146, Blue: 229 Hex: 5B92E5 Name: United Nations blue 
        ColorNames.Add(Drawing.Color.FromArgb(91, 146, 229), "United Nations blue")
        'Red: 93, Green: 57, Blue: 84 Hex: 5D3954 Name: Dark byzantium 
        ColorNames.Add(Drawing.Color.FromArgb(93, 57, 84), "Dark byzantium")
        'Red: 93, Green: 138, Blue: 168 Hex: 5D8AA8 Name: Air Force blue 
        ColorNames.Add(Drawing.Color.FromArgb(93, 138, 168), "Air Force blue")
        'Red: 95, Green: 158, Blue: 160 Hex: 5F9EA0 Name: Cadet blue 
        ColorNames.Add(Drawing.Color.FromArgb(95, 158, 160), "Cadet blue")
        'Red: 96, Green: 80, Blue: 220 Hex: 6050DC Name: Majorelle Blue 
        ColorNames.Add(Drawing.Color.FromArgb(96, 80, 220), "Majorelle Blue")
        'Red: 96, Green: 130, Blue: 182 Hex: 6082B6 Name: Glaucous 
        ColorNames.Add(Drawing.Color.FromArgb(96, 130, 182), "Glaucous")
        'Red: 97, Green: 64, Blue: 81 Hex: 614051 Name: Eggplant 
        ColorNames.Add(Drawing.Color.FromArgb(97, 64, 81), "Eggplant")
        'Red: 99, Green: 81, Blue: 71 Hex: 635147 Name: Umber 
        ColorNames.Add(Drawing.Color.FromArgb(99, 81, 71), "Umber")
        'Red: 100, Green: 84, Blue: 82 Hex: 645452 Name: Wenge 
        ColorNames.Add(Drawing.Color.FromArgb(100, 84, 82), "Wenge")
        'Red: 100, Green: 149, Blue: 237 Hex: 6495ED Name: Cornflower blue 
        ColorNames.Add(Drawing.Color.FromArgb(100, 149, 237), "Cornflower blue")
        'Red: 101, Green: 0, Blue: 11 Hex: 65000B Name: Rosewood 
        ColorNames.Add(Drawing.Color.FromArgb(101, 0, 11), "Rosewood")
        'Red: 101, Green: 67, Blue: 33 Hex: 654321 Name: Dark brown 
        ColorNames.Add(Drawing.Color.FromArgb(101, 67, 33), "Dark brown")
        'Red: 102, Green: 2, Blue: 60 Hex: 66023C Name: Tyrian purple 
        ColorNames.Add(Drawing.Color.FromArgb(102, 2, 60), "Tyrian purple")
        'Red: 102, Green: 56, Blue: 84 Hex: 663854 Name: Halayà úbe 
        ColorNames.Add(Drawing.Color.FromArgb(102, 56, 84), "Halayà úbe")
        'Red: 102, Green: 66, Blue: 77 Hex: 66424D Name: Tuscan red 
        ColorNames.Add(Drawing.Color.FromArgb(102, 66, 77), "Tuscan red")
        'Red: 102, Green: 153, Blue: 204 Hex: 6699CC Name: Blue Gray 
        ColorNames.Add(Drawing.Color.FromArgb(102, 153, 204), "Blue Gray")
        'Red: 102, Green: 221, Blue: 170 Hex: 66DDAA Name: Medium aquamarine 
        ColorNames.Add(Drawing.Color.FromArgb(102, 221, 170), "Medium aquamarine")
        'Red: 102, Green: 255, Blue: 0 Hex: 66FF00 Name: Bright green 
        ColorNames.Add(Drawing.Color.FromArgb(102, 255, 0), "Bright green")
        'Red: 103, Green: 49, Blue: 71 Hex: 673147 Name: Old mauve 
        ColorNames.Add(Drawing.Color.FromArgb(103, 49, 71), "Old mauve")
        'Red: 103, Green: 72, Blue: 70 Hex: 674846 Name: Rose ebony 
        ColorNames.Add(Drawing.Color.FromArgb(103, 72, 70), "Rose ebony")
        'Red: 103, Green: 76, Blue: 71 Hex: 674C47 Name: Medium taupe 
        ColorNames.Add(Drawing.Color.FromArgb(103, 76, 71), "Medium taupe")
        'Red: 104, Green: 40, Blue: 96 Hex: 682860 Name: Palatinate purple 
        ColorNames.Add(Drawing.Color.FromArgb(104, 40, 96), "Palatinate purple")
        'Red: 105, Green: 53, Blue: 156 Hex: 69359C Name: Purple Heart 
        ColorNames.Add(Drawing.Color.FromArgb(105, 53, 156), "Purple Heart")
        'Red: 105, Green: 105, Blue: 105 Hex: 696969 Name: Dim gray 
        ColorNames.Add(Drawing.Color.FromArgb(105, 105, 105), "Dim gray")
        'Red: 106, Green: 90, Blue: 205 Hex: 6A5ACD Name: Slate blue 
        ColorNames.Add(Drawing.Color.FromArgb(106, 90, 205), "Slate blue")
        'Red: 107, Green: 142, Blue: 35 Hex: 6B8E23 Name: Olive Drab 
        ColorNames.Add(Drawing.Color.FromArgb(107, 142, 35), "Olive Drab")
        'Red: 108, Green: 84, Blue: 30 Hex: 6C541E Name: Field drab 
        ColorNames.Add(Drawing.Color.FromArgb(108, 84, 30), "Field drab")
        'Red: 110, Green: 127, Blue: 128 Hex: 6E7F80 Name: AuroMetalSaurus 
        ColorNames.Add(Drawing.Color.FromArgb(110, 127, 128), "AuroMetalSaurus")
        'Red: 111, Green: 0, Blue: 255 Hex: 6F00FF Name: Electric indigo 
        ColorNames.Add(Drawing.Color.FromArgb(111, 0, 255), "Electric indigo")
        'Red: 111, Green: 78, Blue: 55 Hex: 6F4E37 Name: Coffee 
        ColorNames.Add(Drawing.Color.FromArgb(111, 78, 55), "Coffee")
        'Red: 112, Green: 28, Blue: 28 Hex: 701C1C Name: Persian plum 
        ColorNames.Add(Drawing.Color.FromArgb(112, 28, 28), "Persian plum")
        'Red: 112, Green: 41, Blue: 99 Hex: 702963 Name: Byzantium 
        ColorNames.Add(Drawing.Color.FromArgb(112, 41, 99), "Byzantium")
        'Red: 112, Green: 66, Blue: 20 Hex: 704214 Name: Sepia 
        ColorNames.Add(Drawing.Color.FromArgb(112, 66, 20), "Sepia")
        'Red: 112, Green: 66, Blue: 65 Hex: 704241 Name: Deep coffee 
        ColorNames.Add(Drawing.Color.FromArgb(112, 66, 65), "Deep coffee")
        'Red: 112, Green: 128, Blue: 144 Hex: 708090 Name: Slate gray 
        ColorNames.Add(Drawing.Color.FromArgb(112, 128, 144), "Slate gray")
        'Red: 113, Green: 188, Blue: 120 Hex: 71BC78 Name: Fern 
        ColorNames.Add(Drawing.Color.FromArgb(113, 188, 120), "Fern")
        'Red: 114, Green: 47, Blue: 55 Hex: 722F37 Name: Wine 
        ColorNames.Add(Drawing.Color.FromArgb(114, 47, 55), "Wine")
        'Red: 115, Green: 79, Blue: 150 Hex: 734F96 Name: Dark lavender 
        ColorNames.Add(Drawing.Color.FromArgb(115, 79, 150), "Dark lavender")
        'Red: 115, Green: 134, Blue: 120 Hex: 738678 Name: Xanadu 
        ColorNames.Add(Drawing.Color.FromArgb(115, 134, 120), "Xanadu")
        'Red: 115, Green: 169, Blue: 194 Hex: 73A9C2 Name: Moonstone blue 
        ColorNames.Add(Drawing.Color.FromArgb(115, 169, 194), "Moonstone blue")
        'Red: 115, Green: 194, Blue: 251 Hex: 73C2FB Name: Maya blue 
        ColorNames.Add(Drawing.Color.FromArgb(115, 194, 251), "Maya blue")
        'Red: 116, Green: 108, Blue: 192 Hex: 746CC0 Name: Toolbox 
        ColorNames.Add(Drawing.Color.FromArgb(116, 108, 192), "Toolbox")
        'Red: 116, Green: 195, Blue: 101 Hex: 74C365 Name: Mantis 
        ColorNames.Add(Drawing.Color.FromArgb(116, 195, 101), "Mantis")
        'Red: 118, Green: 255, Blue: 122 Hex: 76FF7A Name: Screamin Green 
        ColorNames.Add(Drawing.Color.FromArgb(118, 255, 122), "Screamin Green")
        'Red: 119, Green: 136, Blue: 153 Hex: 778899 Name: Light slate gray 
        ColorNames.Add(Drawing.Color.FromArgb(119, 136, 153), "Light slate gray")
        'Red: 119, Green: 158, Blue: 203 Hex: 779ECB Name: Dark pastel blue 
        ColorNames.Add(Drawing.Color.FromArgb(119, 158, 203), "Dark pastel blue")
        'Red: 119, Green: 221, Blue: 119 Hex: 77DD77 Name: Pastel green 
        ColorNames.Add(Drawing.Color.FromArgb(119, 221, 119), "Pastel green")
        'Red: 120, Green: 24, Blue: 74 Hex: 78184A Name: Pansy purple 
        ColorNames.Add(Drawing.Color.FromArgb(120, 24, 74), "Pansy purple")
        'Red: 120, Green: 81, Blue: 169 Hex: 7851A9 Name: Royal purple 
        ColorNames.Add(Drawing.Color.FromArgb(120, 81, 169), "Royal purple")
        'Red: 120, Green: 134, Blue: 107 Hex: 78866B Name: Camouflage green 
        ColorNames.Add(Drawing.Color.FromArgb(120, 134, 107), "Camouflage green")
        'Red: 121, Green: 68, Blue: 59 Hex: 79443B Name: Bole 
        ColorNames.Add(Drawing.Color.FromArgb(121, 68, 59), "Bole")
        'Red: 121, Green: 104, Blue: 120 Hex: 796878 Name: Old lavender 
        ColorNames.Add(Drawing.Color.FromArgb(121, 104, 120), "Old lavender")
        'Red: 123, Green: 17, Blue: 19 Hex: 7B1113 Name: UP Maroon 
        ColorNames.Add(Drawing.Color.FromArgb(123, 17, 19), "UP Maroon")
        'Red: 123, Green: 104, Blue: 238 Hex: 7B68EE Name: Medium slate blue 
        ColorNames.Add(Drawing.Color.FromArgb(123, 104, 238), "Medium slate blue")
        'Red: 124, Green: 252, Blue: 0 Hex: 7CFC00 Name: Lawn green 
        ColorNames.Add(Drawing.Color.FromArgb(124, 252, 0), "Lawn green")
        'Red: 125, Green: 249, Blue: 255 Hex: 7DF9FF Name: Electric blue 
        ColorNames.Add(Drawing.Color.FromArgb(125, 249, 255), "Electric blue")
        'Red: 127, Green: 255, Blue: 0 Hex: 7FFF00 Name: Chartreuse 
        ColorNames.Add(Drawing.Color.FromArgb(127, 255, 0), "Chartreuse")
        'Red: 127, Green: 255, Blue: 212 Hex: 7FFFD4 Name: Aquamarine 
        ColorNames.Add(Drawing.Color.FromArgb(127, 255, 212), "Aquamarine")
        'Red: 128, Green: 0, Blue: 0 Hex: 800000 Name: Maroon 
        ColorNames.Add(Drawing.Color.FromArgb(128, 0, 0), "Maroon")
        'Red: 128, Green: 0, Blue: 32 Hex: 800020 Name: Burgundy 
        ColorNames.Add(Drawing.Color.FromArgb(128, 0, 32), "Burgundy")
        'Red: 128, Green: 0, Blue: 128 Hex: 800080 Name: Purple 
        ColorNames.Add(Drawing.Color.FromArgb(128, 0, 128), "Purple")
        'Red: 128, Green: 24, Blue: 24 Hex: 801818 Name: Falu red 
        ColorNames.Add(Drawing.Color.FromArgb(128, 24, 24), "Falu red")
        'Red: 128, Green: 70, Blue: 27 Hex: 80461B Name: Russet 
        ColorNames.Add(Drawing.Color.FromArgb(128, 70, 27), "Russet")
        'Red: 128, Green: 128, Blue: 0 Hex: 808000 Name: Olive 
        ColorNames.Add(Drawing.Color.FromArgb(128, 128, 0), "Olive")
        'Red: 128, Green: 128, Blue: 128 Hex: 808080 Name: Gray 
        ColorNames.Add(Drawing.Color.FromArgb(128, 128, 128), "Gray")
        'Red: 131, Green: 105, Blue: 83 Hex: 836953 Name: Pastel brown 
        ColorNames.Add(Drawing.Color.FromArgb(131, 105, 83), "Pastel brown")
        'Red: 132, Green: 132, Blue: 130 Hex: 848482 Name: Battleship grey 
        ColorNames.Add(Drawing.Color.FromArgb(132, 132, 130), "Battleship grey")
        'Red: 133, Green: 187, Blue: 101 Hex: 85BB65 Name: Dollar bill 
        ColorNames.Add(Drawing.Color.FromArgb(133, 187, 101), "Dollar bill")
        'Red: 134, Green: 96, Blue: 142 Hex: 86608E Name: French lilac 
        ColorNames.Add(Drawing.Color.FromArgb(134, 96, 142), "French lilac")
        'Red: 135, Green: 38, Blue: 87 Hex: 872657 Name: Dark raspberry 
        ColorNames.Add(Drawing.Color.FromArgb(135, 38, 87), "Dark raspberry")
        'Red: 135, Green: 50, Blue: 96 Hex: 873260 Name: Boysenberry 
        ColorNames.Add(Drawing.Color.FromArgb(135, 50, 96), "Boysenberry")
        'Red: 135, Green: 169, Blue: 107 Hex: 87A96B Name: Asparagus 
        ColorNames.Add(Drawing.Color.FromArgb(135, 169, 107), "Asparagus")
        'Red: 135, Green: 206, Blue: 235 Hex: 87CEEB Name: Sky blue 
        ColorNames.Add(Drawing.Color.FromArgb(135, 206, 235), "Sky blue")
        'Red: 135, Green: 206, Blue: 250 Hex: 87CEFA Name: Light sky blue 
        ColorNames.Add(Drawing.Color.FromArgb(135, 206, 250), "Light sky blue")
        'Red: 136, Green: 45, Blue: 23 Hex: 882D17 Name: Sienna 
        ColorNames.Add(Drawing.Color.FromArgb(136, 45, 23), "Sienna")
        'Red: 136, Green: 120, Blue: 195 Hex: 8878C3 Name: Ube 
        ColorNames.Add(Drawing.Color.FromArgb(136, 120, 195), "Ube")
        'Red: 136, Green: 216, Blue: 192 Hex: 88D8C0 Name: Pearl Aqua 
        ColorNames.Add(Drawing.Color.FromArgb(136, 216, 192), "Pearl Aqua")
        'Red: 137, Green: 63, Blue: 69 Hex: 893F45 Name: Cordovan 
        ColorNames.Add(Drawing.Color.FromArgb(137, 63, 69), "Cordovan")
        'Red: 137, Green: 207, Blue: 240 Hex: 89CFF0 Name: Baby blue 
        ColorNames.Add(Drawing.Color.FromArgb(137, 207, 240), "Baby blue")
        'Red: 138, Green: 43, Blue: 226 Hex: 8A2BE2 Name: Blue violet 
        ColorNames.Add(Drawing.Color.FromArgb(138, 43, 226), "Blue violet")
        'Red: 138, Green: 51, Blue: 36 Hex: 8A3324 Name: Burnt umber 
        ColorNames.Add(Drawing.Color.FromArgb(138, 51, 36), "Burnt umber")
        'Red: 138, Green: 73, Blue: 107 Hex: 8A496B Name: Twilight lavender 
        ColorNames.Add(Drawing.Color.FromArgb(138, 73, 107), "Twilight lavender")
        'Red: 138, Green: 121, Blue: 93 Hex: 8A795D Name: Shadow 
        ColorNames.Add(Drawing.Color.FromArgb(138, 121, 93), "Shadow")
        'Red: 139, Green: 0, Blue: 0 Hex: 8B0000 Name: Dark red 
        ColorNames.Add(Drawing.Color.FromArgb(139, 0, 0), "Dark red")
        'Red: 139, Green: 0, Blue: 139 Hex: 8B008B Name: Dark magenta 
        ColorNames.Add(Drawing.Color.FromArgb(139, 0, 139), "Dark magenta")
        'Red: 139, Green: 69, Blue: 19 Hex: 8B4513 Name: Saddle brown 
        ColorNames.Add(Drawing.Color.FromArgb(139, 69, 19), "Saddle brown")
        'Red: 139, Green: 133, Blue: 137 Hex: 8B8589 Name: Taupe gray 
        ColorNames.Add(Drawing.Color.FromArgb(139, 133, 137), "Taupe gray")
        'Red: 140, Green: 146, Blue: 172 Hex: 8C92AC Name: Cool grey 
        ColorNames.Add(Drawing.Color.FromArgb(140, 146, 172), "Cool grey")
        'Red: 141, Green: 182, Blue: 0 Hex: 8DB600 Name: Apple green 
        ColorNames.Add(Drawing.Color.FromArgb(141, 182, 0), "Apple green")
        'Red: 143, Green: 0, Blue: 255 Hex: 8F00FF Name: Electric violet 
        ColorNames.Add(Drawing.Color.FromArgb(143, 0, 255), "Electric violet")
        'Red: 143, Green: 188, Blue: 143 Hex: 8FBC8F Name: Dark sea green 
        ColorNames.Add(Drawing.Color.FromArgb(143, 188, 143), "Dark sea green")
        'Red: 144, Green: 93, Blue: 93 Hex: 905D5D Name: Rose taupe 
        ColorNames.Add(Drawing.Color.FromArgb(144, 93, 93), "Rose taupe")
        'Red: 144, Green: 238, Blue: 144 Hex: 90EE90 Name: Light green 
        ColorNames.Add(Drawing.Color.FromArgb(144, 238, 144), "Light green")
        'Red: 145, Green: 92, Blue: 131 Hex: 915C83 Name: Antique fuchsia 
        ColorNames.Add(Drawing.Color.FromArgb(145, 92, 131), "Antique fuchsia")
        'Red: 145, Green: 95, Blue: 109 Hex: 915F6D Name: Raspberry glace 
        ColorNames.Add(Drawing.Color.FromArgb(145, 95, 109), "Raspberry glace")
        'Red: 145, Green: 129, Blue: 81 Hex: 918151 Name: Dark tan 
        ColorNames.Add(Drawing.Color.FromArgb(145, 129, 81), "Dark tan")
        'Red: 145, Green: 163, Blue: 176 Hex: 91A3B0 Name: Cadet grey 
        ColorNames.Add(Drawing.Color.FromArgb(145, 163, 176), "Cadet grey")
        'Red: 146, Green: 39, Blue: 36 Hex: 922724 Name: Vivid auburn 
        ColorNames.Add(Drawing.Color.FromArgb(146, 39, 36), "Vivid auburn")
        'Red: 147, Green: 61, Blue: 65 Hex: 933D41 Name: Smokey topaz 
        ColorNames.Add(Drawing.Color.FromArgb(147, 61, 65), "Smokey topaz")
        'Red: 147, Green: 112, Blue: 219 Hex: 9370DB Name: Medium purple 
        ColorNames.Add(Drawing.Color.FromArgb(147, 112, 219), "Medium purple")
        'Red: 147, Green: 197, Blue: 114 Hex: 93C572 Name: Pistachio 
        ColorNames.Add(Drawing.Color.FromArgb(147, 197, 114), "Pistachio")
        'Red: 147, Green: 204, Blue: 234 Hex: 93CCEA Name: Light cornflower blue 
        ColorNames.Add(Drawing.Color.FromArgb(147, 204, 234), "Light cornflower blue")
        'Red: 148, Green: 0, Blue: 211 Hex: 9400D3 Name: Dark violet 
        ColorNames.Add(Drawing.Color.FromArgb(148, 0, 211), "Dark violet")
        'Red: 148, Green: 87, Blue: 235 Hex: 9457EB Name: Lavender indigo 
        ColorNames.Add(Drawing.Color.FromArgb(148, 87, 235), "Lavender indigo")
        'Red: 150, Green: 111, Blue: 214 Hex: 966FD6 Name: Dark pastel purple 
        ColorNames.Add(Drawing.Color.FromArgb(150, 111, 214), "Dark pastel purple")
        'Red: 150, Green: 113, Blue: 23 Hex: 967117 Name: Sandy taupe 
        ColorNames.Add(Drawing.Color.FromArgb(150, 113, 23), "Sandy taupe")
        'Red: 150, Green: 120, Blue: 182 Hex: 9678B6 Name: Purple mountain majesty 
        ColorNames.Add(Drawing.Color.FromArgb(150, 120, 182), "Purple mountain majesty")
        'Red: 150, Green: 123, Blue: 182 Hex: 967BB6 Name: Lavender purple 
        ColorNames.Add(Drawing.Color.FromArgb(150, 123, 182), "Lavender purple")
        'Red: 150, Green: 200, Blue: 162 Hex: 96C8A2 Name: Eton blue 
        ColorNames.Add(Drawing.Color.FromArgb(150, 200, 162), "Eton blue")
        'Red: 150, Green: 222, Blue: 209 Hex: 96DED1 Name: Pale robin egg blue 
        ColorNames.Add(Drawing.Color.FromArgb(150, 222, 209), "Pale robin egg blue")
        'Red: 151, Green: 154, Blue: 170 Hex: 979AAA Name: Manatee 
        ColorNames.Add(Drawing.Color.FromArgb(151, 154, 170), "Manatee")
        'Red: 152, Green: 105, Blue: 96 Hex: 986960 Name: Dark chestnut 
        ColorNames.Add(Drawing.Color.FromArgb(152, 105, 96), "Dark chestnut")
        'Red: 152, Green: 118, Blue: 84 Hex: 987654 Name: Pale brown 
        ColorNames.Add(Drawing.Color.FromArgb(152, 118, 84), "Pale brown")
        'Red: 152, Green: 119, Blue: 123 Hex: 987B7B Name: Bazaar 
        ColorNames.Add(Drawing.Color.FromArgb(152, 119, 123), "Bazaar")
        'Red: 152, Green: 129, Blue: 123 Hex: 98817B Name: Cinereous 
        ColorNames.Add(Drawing.Color.FromArgb(152, 129, 123), "Cinereous")
        'Red: 152, Green: 251, Blue: 152 Hex: 98FB98 Name: Pale green 
        ColorNames.Add(Drawing.Color.FromArgb(152, 251, 152), "Pale green")
        'Red: 152, Green: 255, Blue: 152 Hex: 98FF98 Name: Mint green 
        ColorNames.Add(Drawing.Color.FromArgb(152, 255, 152), "Mint green")
        'Red: 153, Green: 0, Blue: 0 Hex: 990000 Name: Crimson Red 
        ColorNames.Add(Drawing.Color.FromArgb(153, 0, 0), "Crimson Red")
        'Red: 153, Green: 50, Blue: 204 Hex: 9932CC Name: Dark orchid 
        ColorNames.Add(Drawing.Color.FromArgb(153, 50, 204), "Dark orchid")
        'Red: 153, Green: 85, Blue: 187 Hex: 9955BB Name: Deep lilac 
        ColorNames.Add(Drawing.Color.FromArgb(153, 85, 187), "Deep lilac")
        'Red: 153, Green: 101, Blue: 21 Hex: 996515 Name: Golden brown 
        ColorNames.Add(Drawing.Color.FromArgb(153, 101, 21), "Golden brown")
        'Red: 153, Green: 102, Blue: 102 Hex: 996666 Name: Copper rose 
        ColorNames.Add(Drawing.Color.FromArgb(153, 102, 102), "Copper rose")
        'Red: 153, Green: 102, Blue: 204 Hex: 9966CC Name: Amethyst 
        ColorNames.Add(Drawing.Color.FromArgb(153, 102, 204), "Amethyst")
        'Red: 153, Green: 122, Blue: 141 Hex: 997A8D Name: Mountbatten pink 
        ColorNames.Add(Drawing.Color.FromArgb(153, 122, 141), "Mountbatten pink")
        'Red: 153, Green: 186, Blue: 221 Hex: 99BADD Name: Carolina blue 
        ColorNames.Add(Drawing.Color.FromArgb(153, 186, 221), "Carolina blue")
        'Red: 154, Green: 185, Blue: 115 Hex: 9AB973 Name: Olivine 
        ColorNames.Add(Drawing.Color.FromArgb(154, 185, 115), "Olivine")
        'Red: 154, Green: 205, Blue: 50 Hex: 9ACD32 Name: Yellow green 
        ColorNames.Add(Drawing.Color.FromArgb(154, 205, 50), "Yellow green")
        'Red: 154, Green: 206, Blue: 235 Hex: 9ACEEB Name: Cornflower 
        ColorNames.Add(Drawing.Color.FromArgb(154, 206, 235), "Cornflower")
        'Red: 155, Green: 196, Blue: 226 Hex: 9BC4E2 Name: Pale cerulean 
        ColorNames.Add(Drawing.Color.FromArgb(155, 196, 226), "Pale cerulean")
        'Red: 155, Green: 221, Blue: 255 Hex: 9BDDFF Name: Columbia blue 
        ColorNames.Add(Drawing.Color.FromArgb(155, 221, 255), "Columbia blue")
        'Red: 157, Green: 129, Blue: 186 Hex: 9D81BA Name: Purple Mountain's Majesty 
        ColorNames.Add(Drawing.Color.FromArgb(157, 129, 186), "Purple Mountain's Majesty")
        'Red: 159, Green: 0, Blue: 255 Hex: 9F00FF Name: Vivid violet 
        ColorNames.Add(Drawing.Color.FromArgb(159, 0, 255), "Vivid violet")
        'Red: 159, Green: 29, Blue: 53 Hex: 9F1D35 Name: Vivid burgundy 
        ColorNames.Add(Drawing.Color.FromArgb(159, 29, 53), "Vivid burgundy")
        'Red: 159, Green: 129, Blue: 112 Hex: 9F8170 Name: Beaver 
        ColorNames.Add(Drawing.Color.FromArgb(159, 129, 112), "Beaver")
        'Red: 160, Green: 32, Blue: 240 Hex: A020F0 Name: Veronica 
        ColorNames.Add(Drawing.Color.FromArgb(160, 32, 240), "Veronica")
        'Red: 160, Green: 120, Blue: 90 Hex: A0785A Name: Chamoisee 
        ColorNames.Add(Drawing.Color.FromArgb(160, 120, 90), "Chamoisee")
        'Red: 160, Green: 214, Blue: 180 Hex: A0D6B4 Name: Turquoise green 
        ColorNames.Add(Drawing.Color.FromArgb(160, 214, 180), "Turquoise green")
        'Red: 161, Green: 202, Blue: 241 Hex: A1CAF1 Name: Baby blue eyes 
        ColorNames.Add(Drawing.Color.FromArgb(161, 202, 241), "Baby blue eyes")
        'Red: 162, Green: 162, Blue: 208 Hex: A2A2D0 Name: Blue Bell 
        ColorNames.Add(Drawing.Color.FromArgb(162, 162, 208), "Blue Bell")
        'Red: 162, Green: 173, Blue: 208 Hex: A2ADD0 Name: Wild blue yonder 
        ColorNames.Add(Drawing.Color.FromArgb(162, 173, 208), "Wild blue yonder")
        'Red: 163, Green: 193, Blue: 173 Hex: A3C1AD Name: Cambridge Blue 
        ColorNames.Add(Drawing.Color.FromArgb(163, 193, 173), "Cambridge Blue")
        'Red: 164, Green: 0, Blue: 0 Hex: A40000 Name: Dark candy apple red 
        ColorNames.Add(Drawing.Color.FromArgb(164, 0, 0), "Dark candy apple red")
        'Red: 164, Green: 198, Blue: 57 Hex: A4C639 Name: Android Green 
        ColorNames.Add(Drawing.Color.FromArgb(164, 198, 57), "Android Green")
        'Red: 164, Green: 221, Blue: 237 Hex: A4DDED Name: Non-photo blue 
        ColorNames.Add(Drawing.Color.FromArgb(164, 221, 237), "Non-photo blue")
        'Red: 165, Green: 11, Blue: 94 Hex: A50B5E Name: Jazzberry jam 
        ColorNames.Add(Drawing.Color.FromArgb(165, 11, 94), "Jazzberry jam")
        'Red: 165, Green: 42, Blue: 42 Hex: A52A2A Name: Brown 
        ColorNames.Add(Drawing.Color.FromArgb(165, 42, 42), "Brown")
        'Red: 166, Green: 123, Blue: 91 Hex: A67B5B Name: Café au lait 
        ColorNames.Add(Drawing.Color.FromArgb(166, 123, 91), "Café au lait")
        'Red: 167, Green: 252, Blue: 0 Hex: A7FC00 Name: Spring bud 
        ColorNames.Add(Drawing.Color.FromArgb(167, 252, 0), "Spring bud")
        'Red: 168, Green: 28, Blue: 7 Hex: A81C07 Name: Rufous 
        ColorNames.Add(Drawing.Color.FromArgb(168, 28, 7), "Rufous")
        'Red: 168, Green: 228, Blue: 160 Hex: A8E4A0 Name: Granny Smith Apple 
        ColorNames.Add(Drawing.Color.FromArgb(168, 228, 160), "Granny Smith Apple")
        'Red: 169, Green: 32, Blue: 62 Hex: A9203E Name: Deep carmine 
        ColorNames.Add(Drawing.Color.FromArgb(169, 32, 62), "Deep carmine")
        'Red: 169, Green: 154, Blue: 134 Hex: A99A86 Name: Grullo 
        ColorNames.Add(Drawing.Color.FromArgb(169, 154, 134), "Grullo")
        'Red: 169, Green: 169, Blue: 169 Hex: A9A9A9 Name: Dark gray 
        ColorNames.Add(Drawing.Color.FromArgb(169, 169, 169), "Dark gray")
        'Red: 169, Green: 186, Blue: 157 Hex: A9BA9D Name: Laurel green 
        ColorNames.Add(Drawing.Color.FromArgb(169, 186, 157), "Laurel green")
        'Red: 170, Green: 152, Blue: 169 Hex: AA98A9 Name: Rose quartz 
        ColorNames.Add(Drawing.Color.FromArgb(170, 152, 169), "Rose quartz")
        'Red: 170, Green: 240, Blue: 209 Hex: AAF0D1 Name: Magic mint 
        ColorNames.Add(Drawing.Color.FromArgb(170, 240, 209), "Magic mint")
        'Red: 171, Green: 78, Blue: 82 Hex: AB4E52 Name: Rose vale 
        ColorNames.Add(Drawing.Color.FromArgb(171, 78, 82), "Rose vale")
        'Red: 171, Green: 205, Blue: 239 Hex: ABCDEF Name: Pale cornflower blue 
        ColorNames.Add(Drawing.Color.FromArgb(171, 205, 239), "Pale cornflower blue")
        'Red: 172, Green: 225, Blue: 175 Hex: ACE1AF Name: Celadon 
        ColorNames.Add(Drawing.Color.FromArgb(172, 225, 175), "Celadon")
        'Red: 172, Green: 229, Blue: 238 Hex: ACE5EE Name: Blizzard Blue 
        ColorNames.Add(Drawing.Color.FromArgb(172, 229, 238), "Blizzard Blue")
        'Red: 173, Green: 216, Blue: 230 Hex: ADD8E6 Name: Light blue 
        ColorNames.Add(Drawing.Color.FromArgb(173, 216, 230), "Light blue")
        'Red: 173, Green: 223, Blue: 173 Hex: ADDFAD Name: Moss green 
        ColorNames.Add(Drawing.Color.FromArgb(173, 223, 173), "Moss green")
        'Red: 173, Green: 255, Blue: 47 Hex: ADFF2F Name: Green yellow 
        ColorNames.Add(Drawing.Color.FromArgb(173, 255, 47), "Green yellow")
        'Red: 174, Green: 12, Blue: 0 Hex: AE0C00 Name: Mordant red 19 
        ColorNames.Add(Drawing.Color.FromArgb(174, 12, 0), "Mordant red 19")
        'Red: 174, Green: 32, Blue: 41 Hex: AE2029 Name: Upsdell red 
        ColorNames.Add(Drawing.Color.FromArgb(174, 32, 41), "Upsdell red")
        'Red: 174, Green: 198, Blue: 207 Hex: AEC6CF Name: Pastel blue 
        ColorNames.Add(Drawing.Color.FromArgb(174, 198, 207), "Pastel blue")
        'Red: 175, Green: 64, Blue: 53 Hex: AF4035 Name: Pale carmine 
        ColorNames.Add(Drawing.Color.FromArgb(175, 64, 53), "Pale carmine")
        'Red: 175, Green: 238, Blue: 238 Hex: AFEEEE Name: Pale blue 
        ColorNames.Add(Drawing.Color.FromArgb(175, 238, 238), "Pale blue")
        'Red: 176, Green: 48, Blue: 96 Hex: B03060 Name: Rich maroon 
        ColorNames.Add(Drawing.Color.FromArgb(176, 48, 96), "Rich maroon")
        'Red: 176, Green: 101, Blue: 0 Hex: B06500 Name: Ginger 
        ColorNames.Add(Drawing.Color.FromArgb(176, 101, 0), "Ginger")
        'Red: 176, Green: 224, Blue: 230 Hex: B0E0E6 Name: Powder blue 
        ColorNames.Add(Drawing.Color.FromArgb(176, 224, 230), "Powder blue")
        'Red: 177, Green: 156, Blue: 217 Hex: B19CD9 Name: Light pastel purple 
        ColorNames.Add(Drawing.Color.FromArgb(177, 156, 217), "Light pastel purple")
        'Red: 178, Green: 34, Blue: 34 Hex: B22222 Name: Firebrick 
        ColorNames.Add(Drawing.Color.FromArgb(178, 34, 34), "Firebrick")
        'Red: 178, Green: 190, Blue: 181 Hex: B2BEB5 Name: Ash grey 
        ColorNames.Add(Drawing.Color.FromArgb(178, 190, 181), "Ash grey")
        'Red: 178, Green: 236, Blue: 93 Hex: B2EC5D Name: Inchworm 
        ColorNames.Add(Drawing.Color.FromArgb(178, 236, 93), "Inchworm")
        'Red: 178, Green: 255, Blue: 255 Hex: B2FFFF Name: Celeste 
        ColorNames.Add(Drawing.Color.FromArgb(178, 255, 255), "Celeste")
        'Red: 179, Green: 27, Blue: 27 Hex: B31B1B Name: Cornell Red 
        ColorNames.Add(Drawing.Color.FromArgb(179, 27, 27), "Cornell Red")
        'Red: 179, Green: 68, Blue: 108 Hex: B3446C Name: Raspberry rose 
        ColorNames.Add(Drawing.Color.FromArgb(179, 68, 108), "Raspberry rose")
        'Red: 179, Green: 139, Blue: 109 Hex: B38B6D Name: Light taupe 
        ColorNames.Add(Drawing.Color.FromArgb(179, 139, 109), "Light taupe")
        'Red: 179, Green: 158, Blue: 181 Hex: B39EB5 Name: Pastel purple 
        ColorNames.Add(Drawing.Color.FromArgb(179, 158, 181), "Pastel purple")
        'Red: 181, Green: 51, Blue: 137 Hex: B53389 Name: Fandango 
        ColorNames.Add(Drawing.Color.FromArgb(181, 51, 137), "Fandango")
        'Red: 181, Green: 101, Blue: 29 Hex: B5651D Name: Light brown 
        ColorNames.Add(Drawing.Color.FromArgb(181, 101, 29), "Light brown")
        'Red: 181, Green: 114, Blue: 129 Hex: B57281 Name: Turkish rose 
        ColorNames.Add(Drawing.Color.FromArgb(181, 114, 129), "Turkish rose")
        'Red: 181, Green: 166, Blue: 66 Hex: B5A642 Name: Brass 
        ColorNames.Add(Drawing.Color.FromArgb(181, 166, 66), "Brass")
        'Red: 182, Green: 102, Blue: 210 Hex: B666D2 Name: Rich lilac 
        ColorNames.Add(Drawing.Color.FromArgb(182, 102, 210), "Rich lilac")
        'Red: 183, Green: 65, Blue: 14 Hex: B7410E Name: Rust 
        ColorNames.Add(Drawing.Color.FromArgb(183, 65, 14), "Rust")
        'Red: 183, Green: 110, Blue: 121 Hex: B76E79 Name: Rose gold 
        ColorNames.Add(Drawing.Color.FromArgb(183, 110, 121), "Rose gold")
        'Red: 183, Green: 132, Blue: 167 Hex: B784A7 Name: Opera mauve 
        ColorNames.Add(Drawing.Color.FromArgb(183, 132, 167), "Opera mauve")
        'Red: 183, Green: 135, Blue: 39 Hex: B78727 Name: University of California Gold 
        ColorNames.Add(Drawing.Color.FromArgb(183, 135, 39), "University of California Gold")
        'Red: 184, Green: 115, Blue: 51 Hex: B87333 Name: Copper 
        ColorNames.Add(Drawing.Color.FromArgb(184, 115, 51), "Copper")
        'Red: 184, Green: 134, Blue: 11 Hex: B8860B Name: Dark goldenrod 
        ColorNames.Add(Drawing.Color.FromArgb(184, 134, 11), "Dark goldenrod")
        'Red: 185, Green: 78, Blue: 72 Hex: B94E48 Name: Deep chestnut 
        ColorNames.Add(Drawing.Color.FromArgb(185, 78, 72), "Deep chestnut")
        'Red: 186, Green: 85, Blue: 211 Hex: BA55D3 Name: Medium orchid 
        ColorNames.Add(Drawing.Color.FromArgb(186, 85, 211), "Medium orchid")
        'Red: 186, Green: 184, Blue: 108 Hex: BAB86C Name: Olive Green 
        ColorNames.Add(Drawing.Color.FromArgb(186, 184, 108), "Olive Green")
        'Red: 187, Green: 51, Blue: 133 Hex: BB3385 Name: Medium red violet 
        ColorNames.Add(Drawing.Color.FromArgb(187, 51, 133), "Medium red violet")
        'Red: 187, Green: 101, Blue: 40 Hex: BB6528 Name: Ruddy brown 
        ColorNames.Add(Drawing.Color.FromArgb(187, 101, 40), "Ruddy brown")
        'Red: 188, Green: 143, Blue: 143 Hex: BC8F8F Name: Rosy brown 
        ColorNames.Add(Drawing.Color.FromArgb(188, 143, 143), "Rosy brown")
        'Red: 188, Green: 152, Blue: 126 Hex: BC987E Name: Pale taupe 
        ColorNames.Add(Drawing.Color.FromArgb(188, 152, 126), "Pale taupe")
        'Red: 188, Green: 212, Blue: 230 Hex: BCD4E6 Name: Pale aqua 
        ColorNames.Add(Drawing.Color.FromArgb(188, 212, 230), "Pale aqua")
        'Red: 189, Green: 51, Blue: 164 Hex: BD33A4 Name: Byzantine 
        ColorNames.Add(Drawing.Color.FromArgb(189, 51, 164), "Byzantine")
        'Red: 189, Green: 183, Blue: 107 Hex: BDB76B Name: Dark khaki 
        ColorNames.Add(Drawing.Color.FromArgb(189, 183, 107), "Dark khaki")
        'Red: 189, Green: 218, Blue: 87 Hex: BDDA57 Name: June bud 
        ColorNames.Add(Drawing.Color.FromArgb(189, 218, 87), "June bud")
        'Red: 190, Green: 0, Blue: 50 Hex: BE0032 Name: Crimson glory 
        ColorNames.Add(Drawing.Color.FromArgb(190, 0, 50), "Crimson glory")
        'Red: 191, Green: 0, Blue: 255 Hex: BF00FF Name: Electric purple 
        ColorNames.Add(Drawing.Color.FromArgb(191, 0, 255), "Electric purple")
        'Red: 191, Green: 148, Blue: 228 Hex: BF94E4 Name: Bright lavender 
        ColorNames.Add(Drawing.Color.FromArgb(191, 148, 228), "Bright lavender")
        'Red: 191, Green: 255, Blue: 0 Hex: BFFF00 Name: Lime 
        ColorNames.Add(Drawing.Color.FromArgb(191, 255, 0), "Lime")
        'Red: 192, Green: 64, Blue: 0 Hex: C04000 Name: Mahogany 
        ColorNames.Add(Drawing.Color.FromArgb(192, 64, 0), "Mahogany")
        'Red: 192, Green: 128, Blue: 129 Hex: C08081 Name: Old rose 
        ColorNames.Add(Drawing.Color.FromArgb(192, 128, 129), "Old rose")
        'Red: 192, Green: 192, Blue: 192 Hex: C0C0C0 Name: Silver 
        ColorNames.Add(Drawing.Color.FromArgb(192, 192, 192), "Silver")
        'Red: 193, Green: 84, Blue: 193 Hex: C154C1 Name: Deep fuchsia 
        ColorNames.Add(Drawing.Color.FromArgb(193, 84, 193), "Deep fuchsia")
        'Red: 193, Green: 154, Blue: 107 Hex: C19A6B Name: Camel 
        ColorNames.Add(Drawing.Color.FromArgb(193, 154, 107), "Camel")
        'Red: 194, Green: 59, Blue: 34 Hex: C23B22 Name: Dark pastel red 
        ColorNames.Add(Drawing.Color.FromArgb(194, 59, 34), "Dark pastel red")
        'Red: 194, Green: 178, Blue: 128 Hex: C2B280 Name: Sand 
        ColorNames.Add(Drawing.Color.FromArgb(194, 178, 128), "Sand")
        'Red: 195, Green: 33, Blue: 72 Hex: C32148 Name: Bright maroon 
        ColorNames.Add(Drawing.Color.FromArgb(195, 33, 72), "Bright maroon")
        'Red: 195, Green: 176, Blue: 145 Hex: C3B091 Name: Khaki 
        ColorNames.Add(Drawing.Color.FromArgb(195, 176, 145), "Khaki")
        'Red: 196, Green: 30, Blue: 58 Hex: C41E3A Name: Cardinal 
        ColorNames.Add(Drawing.Color.FromArgb(196, 30, 58), "Cardinal")
        'Red: 196, Green: 195, Blue: 208 Hex: C4C3D0 Name: Lavender gray 
        ColorNames.Add(Drawing.Color.FromArgb(196, 195, 208), "Lavender gray")
        'Red: 197, Green: 75, Blue: 140 Hex: C54B8C Name: Mulberry 
        ColorNames.Add(Drawing.Color.FromArgb(197, 75, 140), "Mulberry")
        'Red: 197, Green: 179, Blue: 88 Hex: C5B358 Name: Vegas gold 
        ColorNames.Add(Drawing.Color.FromArgb(197, 179, 88), "Vegas gold")
        'Red: 199, Green: 21, Blue: 133 Hex: C71585 Name: Red violet 
        ColorNames.Add(Drawing.Color.FromArgb(199, 21, 133), "Red violet")
        'Red: 200, Green: 8, Blue: 21 Hex: C80815 Name: Venetian red 
        ColorNames.Add(Drawing.Color.FromArgb(200, 8, 21), "Venetian red")
        'Red: 200, Green: 162, Blue: 200 Hex: C8A2C8 Name: Lilac 
        ColorNames.Add(Drawing.Color.FromArgb(200, 162, 200), "Lilac")
        'Red: 201, Green: 0, Blue: 22 Hex: C90016 Name: Harvard crimson 
        ColorNames.Add(Drawing.Color.FromArgb(201, 0, 22), "Harvard crimson")
        'Red: 201, Green: 160, Blue: 220 Hex: C9A0DC Name: Wisteria 
        ColorNames.Add(Drawing.Color.FromArgb(201, 160, 220), "Wisteria")
        'Red: 201, Green: 192, Blue: 187 Hex: C9C0BB Name: Pale silver 
        ColorNames.Add(Drawing.Color.FromArgb(201, 192, 187), "Pale silver")
        'Red: 201, Green: 220, Blue: 135 Hex: C9DC87 Name: Medium spring bud 
        ColorNames.Add(Drawing.Color.FromArgb(201, 220, 135), "Medium spring bud")
        'Red: 202, Green: 44, Blue: 146 Hex: CA2C92 Name: Royal fuchsia 
        ColorNames.Add(Drawing.Color.FromArgb(202, 44, 146), "Royal fuchsia")
        'Red: 203, Green: 65, Blue: 11 Hex: CB410B Name: Sinopia 
        ColorNames.Add(Drawing.Color.FromArgb(203, 65, 11), "Sinopia")
        'Red: 203, Green: 65, Blue: 84 Hex: CB4154 Name: Brick red 
        ColorNames.Add(Drawing.Color.FromArgb(203, 65, 84), "Brick red")
        'Red: 203, Green: 153, Blue: 201 Hex: CB99C9 Name: Pastel violet 
        ColorNames.Add(Drawing.Color.FromArgb(203, 153, 201), "Pastel violet")
        'Red: 203, Green: 161, Blue: 53 Hex: CBA135 Name: Satin sheen gold 
        ColorNames.Add(Drawing.Color.FromArgb(203, 161, 53), "Satin sheen gold")
        'Red: 204, Green: 0, Blue: 0 Hex: CC0000 Name: Boston University Red 
        ColorNames.Add(Drawing.Color.FromArgb(204, 0, 0), "Boston University Red")
        'Red: 204, Green: 0, Blue: 204 Hex: CC00CC Name: Deep magenta 
        ColorNames.Add(Drawing.Color.FromArgb(204, 0, 204), "Deep magenta")
        'Red: 204, Green: 51, Blue: 51 Hex: CC3333 Name: Persian red 
        ColorNames.Add(Drawing.Color.FromArgb(204, 51, 51), "Persian red")
        'Red: 204, Green: 78, Blue: 92 Hex: CC4E5C Name: Dark terra cotta 
        ColorNames.Add(Drawing.Color.FromArgb(204, 78, 92), "Dark terra cotta")
        'Red: 204, Green: 85, Blue: 0 Hex: CC5500 Name: Burnt orange 
        ColorNames.Add(Drawing.Color.FromArgb(204, 85, 0), "Burnt orange")
        'Red: 204, Green: 102, Blue: 102 Hex: CC6666 Name: Fuzzy Wuzzy 
        ColorNames.Add(Drawing.Color.FromArgb(204, 102, 102), "Fuzzy Wuzzy")
        'Red: 204, Green: 119, Blue: 34 Hex: CC7722 Name: Ochre 
        ColorNames.Add(Drawing.Color.FromArgb(204, 119, 34), "Ochre")
        'Red: 204, Green: 136, Blue: 153 Hex: CC8899 Name: Puce 
        ColorNames.Add(Drawing.Color.FromArgb(204, 136, 153), "Puce")
        'Red: 204, Green: 204, Blue: 255 Hex: CCCCFF Name: Lavender blue 
        ColorNames.Add(Drawing.Color.FromArgb(204, 204, 255), "Lavender blue")
        'Red: 204, Green: 255, Blue: 0 Hex: CCFF00 Name: Fluorescent yellow 
        ColorNames.Add(Drawing.Color.FromArgb(204, 255, 0), "Fluorescent yellow")
        'Red: 205, Green: 87, Blue: 0 Hex: CD5700 Name: Tawny 
        ColorNames.Add(Drawing.Color.FromArgb(205, 87, 0), "Tawny")
        'Red: 205, Green: 91, Blue: 69 Hex: CD5B45 Name: Dark coral 
        ColorNames.Add(Drawing.Color.FromArgb(205, 91, 69), "Dark coral")
        'Red: 205, Green: 92, Blue: 92 Hex: CD5C5C Name: Chestnut 
        ColorNames.Add(Drawing.Color.FromArgb(205, 92, 92), "Chestnut")
        'Red: 205, Green: 127, Blue: 50 Hex: CD7F32 Name: Bronze 
        ColorNames.Add(Drawing.Color.FromArgb(205, 127, 50), "Bronze")
        'Red: 205, Green: 149, Blue: 117 Hex: CD9575 Name: Antique brass 
        ColorNames.Add(Drawing.Color.FromArgb(205, 149, 117), "Antique brass")
        'Red: 206, Green: 32, Blue: 41 Hex: CE2029 Name: Fire engine red 
        ColorNames.Add(Drawing.Color.FromArgb(206, 32, 41), "Fire engine red")
        'Red: 207, Green: 16, Blue: 32 Hex: CF1020 Name: Lava 
        ColorNames.Add(Drawing.Color.FromArgb(207, 16, 32), "Lava")
        'Red: 207, Green: 113, Blue: 175 Hex: CF71AF Name: Sky magenta 
        ColorNames.Add(Drawing.Color.FromArgb(207, 113, 175), "Sky magenta")
        'Red: 207, Green: 181, Blue: 59 Hex: CFB53B Name: Old gold 
        ColorNames.Add(Drawing.Color.FromArgb(207, 181, 59), "Old gold")
        'Red: 207, Green: 207, Blue: 196 Hex: CFCFC4 Name: Pastel gray 
        ColorNames.Add(Drawing.Color.FromArgb(207, 207, 196), "Pastel gray")
        'Red: 208, Green: 240, Blue: 192 Hex: D0F0C0 Name: Tea green 
        ColorNames.Add(Drawing.Color.FromArgb(208, 240, 192), "Tea green")
        'Red: 209, Green: 159, Blue: 232 Hex: D19FE8 Name: Bright ube 
        ColorNames.Add(Drawing.Color.FromArgb(209, 159, 232), "Bright ube")
        'Red: 209, Green: 226, Blue: 49 Hex: D1E231 Name: Pear 
        ColorNames.Add(Drawing.Color.FromArgb(209, 226, 49), "Pear")
        'Red: 210, Green: 105, Blue: 30 Hex: D2691E Name: Chocolate 
        ColorNames.Add(Drawing.Color.FromArgb(210, 105, 30), "Chocolate")
        'Red: 210, Green: 180, Blue: 140 Hex: D2B48C Name: Tan 
        ColorNames.Add(Drawing.Color.FromArgb(210, 180, 140), "Tan")
        'Red: 211, Green: 0, Blue: 63 Hex: D3003F Name: Utah Crimson 
        ColorNames.Add(Drawing.Color.FromArgb(211, 0, 63), "Utah Crimson")
        'Red: 211, Green: 211, Blue: 211 Hex: D3D3D3 Name: Light gray 
        ColorNames.Add(Drawing.Color.FromArgb(211, 211, 211), "Light gray")
        'Red: 212, Green: 0, Blue: 0 Hex: D40000 Name: Rosso corsa 
        ColorNames.Add(Drawing.Color.FromArgb(212, 0, 0), "Rosso corsa")
        'Red: 214, Green: 138, Blue: 89 Hex: D68A59 Name: Raw Sienna 
        ColorNames.Add(Drawing.Color.FromArgb(214, 138, 89), "Raw Sienna")
        'Red: 214, Green: 202, Blue: 221 Hex: D6CADD Name: Languid lavender 
        ColorNames.Add(Drawing.Color.FromArgb(214, 202, 221), "Languid lavender")
        'Red: 215, Green: 0, Blue: 64 Hex: D70040 Name: Rich carmine 
        ColorNames.Add(Drawing.Color.FromArgb(215, 0, 64), "Rich carmine")
        'Red: 215, Green: 10, Blue: 83 Hex: D70A53 Name: Debian red 
        ColorNames.Add(Drawing.Color.FromArgb(215, 10, 83), "Debian red")
        'Red: 215, Green: 24, Blue: 104 Hex: D71868 Name: Dogwood rose 
        ColorNames.Add(Drawing.Color.FromArgb(215, 24, 104), "Dogwood rose")
        'Red: 215, Green: 59, Blue: 62 Hex: D73B3E Name: Jasper 
        ColorNames.Add(Drawing.Color.FromArgb(215, 59, 62), "Jasper")
        'Red: 216, Green: 191, Blue: 216 Hex: D8BFD8 Name: Thistle 
        ColorNames.Add(Drawing.Color.FromArgb(216, 191, 216), "Thistle")
        'Red: 217, Green: 0, Blue: 76 Hex: D9004C Name: UA red 
        ColorNames.Add(Drawing.Color.FromArgb(217, 0, 76), "UA red")
        'Red: 217, Green: 144, Blue: 88 Hex: D99058 Name: Persian orange 
        ColorNames.Add(Drawing.Color.FromArgb(217, 144, 88), "Persian orange")
        'Red: 218, Green: 29, Blue: 129 Hex: DA1D81 Name: Vivid cerise 
        ColorNames.Add(Drawing.Color.FromArgb(218, 29, 129), "Vivid cerise")
        'Red: 218, Green: 50, Blue: 135 Hex: DA3287 Name: Deep cerise 
        ColorNames.Add(Drawing.Color.FromArgb(218, 50, 135), "Deep cerise")
        'Red: 218, Green: 112, Blue: 214 Hex: DA70D6 Name: Orchid 
        ColorNames.Add(Drawing.Color.FromArgb(218, 112, 214), "Orchid")
        'Red: 218, Green: 138, Blue: 103 Hex: DA8A67 Name: Pale copper 
        ColorNames.Add(Drawing.Color.FromArgb(218, 138, 103), "Pale copper")
        'Red: 218, Green: 145, Blue: 0 Hex: DA9100 Name: Harvest Gold 
        ColorNames.Add(Drawing.Color.FromArgb(218, 145, 0), "Harvest Gold")
        'Red: 218, Green: 165, Blue: 32 Hex: DAA520 Name: Goldenrod 
        ColorNames.Add(Drawing.Color.FromArgb(218, 165, 32), "Goldenrod")
        'Red: 219, Green: 112, Blue: 147 Hex: DB7093 Name: Pale violet red 
        ColorNames.Add(Drawing.Color.FromArgb(219, 112, 147), "Pale violet red")
        'Red: 219, Green: 215, Blue: 210 Hex: DBD7D2 Name: Timberwolf 
        ColorNames.Add(Drawing.Color.FromArgb(219, 215, 210), "Timberwolf")
        'Red: 220, Green: 20, Blue: 60 Hex: DC143C Name: Crimson 
        ColorNames.Add(Drawing.Color.FromArgb(220, 20, 60), "Crimson")
        'Red: 220, Green: 208, Blue: 255 Hex: DCD0FF Name: Pale lavender 
        ColorNames.Add(Drawing.Color.FromArgb(220, 208, 255), "Pale lavender")
        'Red: 220, Green: 220, Blue: 220 Hex: DCDCDC Name: Gainsboro 
        ColorNames.Add(Drawing.Color.FromArgb(220, 220, 220), "Gainsboro")
        'Red: 221, Green: 160, Blue: 221 Hex: DDA0DD Name: Plum 
        ColorNames.Add(Drawing.Color.FromArgb(221, 160, 221), "Plum")
        'Red: 221, Green: 173, Blue: 175 Hex: DDADAF Name: Pale chestnut 
        ColorNames.Add(Drawing.Color.FromArgb(221, 173, 175), "Pale chestnut")
        'Red: 222, Green: 49, Blue: 99 Hex: DE3163 Name: Cerise 
        ColorNames.Add(Drawing.Color.FromArgb(222, 49, 99), "Cerise")
        'Red: 222, Green: 93, Blue: 131 Hex: DE5D83 Name: Blush 
        ColorNames.Add(Drawing.Color.FromArgb(222, 93, 131), "Blush")
        'Red: 222, Green: 111, Blue: 161 Hex: DE6FA1 Name: Thulian pink 
        ColorNames.Add(Drawing.Color.FromArgb(222, 111, 161), "Thulian pink")
        'Red: 222, Green: 170, Blue: 136 Hex: DEAA88 Name: Tumbleweed 
        ColorNames.Add(Drawing.Color.FromArgb(222, 170, 136), "Tumbleweed")
        'Red: 222, Green: 184, Blue: 135 Hex: DEB887 Name: Burlywood 
        ColorNames.Add(Drawing.Color.FromArgb(222, 184, 135), "Burlywood")
        'Red: 223, Green: 0, Blue: 255 Hex: DF00FF Name: Psychedelic purple 
        ColorNames.Add(Drawing.Color.FromArgb(223, 0, 255), "Psychedelic purple")
        'Red: 223, Green: 115, Blue: 255 Hex: DF73FF Name: Heliotrope 
        ColorNames.Add(Drawing.Color.FromArgb(223, 115, 255), "Heliotrope")
        'Red: 224, Green: 17, Blue: 95 Hex: E0115F Name: Ruby 
        ColorNames.Add(Drawing.Color.FromArgb(224, 17, 95), "Ruby")
        'Red: 224, Green: 60, Blue: 49 Hex: E03C31 Name: CG Red 
        ColorNames.Add(Drawing.Color.FromArgb(224, 60, 49), "CG Red")
        'Red: 224, Green: 141, Blue: 60 Hex: E08D3C Name: Tiger eye 
        ColorNames.Add(Drawing.Color.FromArgb(224, 141, 60), "Tiger eye")
        'Red: 224, Green: 176, Blue: 255 Hex: E0B0FF Name: Mauve 
        ColorNames.Add(Drawing.Color.FromArgb(224, 176, 255), "Mauve")
        'Red: 224, Green: 255, Blue: 255 Hex: E0FFFF Name: Light cyan 
        ColorNames.Add(Drawing.Color.FromArgb(224, 255, 255), "Light cyan")
        'Red: 225, Green: 142, Blue: 150 Hex: E18E96 Name: Ruddy pink 
        ColorNames.Add(Drawing.Color.FromArgb(225, 142, 150), "Ruddy pink")
        'Red: 225, Green: 169, Blue: 95 Hex: E1A95F Name: Earth yellow 
        ColorNames.Add(Drawing.Color.FromArgb(225, 169, 95), "Earth yellow")
        'Red: 225, Green: 173, Blue: 33 Hex: E1AD21 Name: Urobilin 
        ColorNames.Add(Drawing.Color.FromArgb(225, 173, 33), "Urobilin")
        'Red: 226, Green: 6, Blue: 44 Hex: E2062C Name: Medium candy apple red 
        ColorNames.Add(Drawing.Color.FromArgb(226, 6, 44), "Medium candy apple red")
        'Red: 226, Green: 80, Blue: 152 Hex: E25098 Name: Raspberry pink 
        ColorNames.Add(Drawing.Color.FromArgb(226, 80, 152), "Raspberry pink")
        'Red: 226, Green: 88, Blue: 34 Hex: E25822 Name: Flame 
        ColorNames.Add(Drawing.Color.FromArgb(226, 88, 34), "Flame")
        'Red: 226, Green: 114, Blue: 91 Hex: E2725B Name: Terra cotta 
        ColorNames.Add(Drawing.Color.FromArgb(226, 114, 91), "Terra cotta")
        'Red: 227, Green: 0, Blue: 34 Hex: E30022 Name: Cadmium red 
        ColorNames.Add(Drawing.Color.FromArgb(227, 0, 34), "Cadmium red")
        'Red: 227, Green: 11, Blue: 93 Hex: E30B5C Name: Raspberry 
        ColorNames.Add(Drawing.Color.FromArgb(227, 11, 93), "Raspberry")
        'Red: 227, Green: 37, Blue: 107 Hex: E3256B Name: Razzmatazz 
        ColorNames.Add(Drawing.Color.FromArgb(227, 37, 107), "Razzmatazz")
        'Red: 227, Green: 38, Blue: 54 Hex: E32636 Name: Alizarin crimson 
        ColorNames.Add(Drawing.Color.FromArgb(227, 38, 54), "Alizarin crimson")
        'Red: 227, Green: 66, Blue: 52 Hex: E34234 Name: Cinnabar 
        ColorNames.Add(Drawing.Color.FromArgb(227, 66, 52), "Cinnabar")
        'Red: 227, Green: 168, Blue: 87 Hex: E3A857 Name: Indian yellow 
        ColorNames.Add(Drawing.Color.FromArgb(227, 168, 87), "Indian yellow")
        'Red: 227, Green: 218, Blue: 201 Hex: E3DAC9 Name: Bone 
        ColorNames.Add(Drawing.Color.FromArgb(227, 218, 201), "Bone")
        'Red: 228, Green: 113, Blue: 122 Hex: E4717A Name: Candy pink 
        ColorNames.Add(Drawing.Color.FromArgb(228, 113, 122), "Candy pink")
        'Red: 228, Green: 132, Blue: 0 Hex: E48400 Name: Fulvous 
        ColorNames.Add(Drawing.Color.FromArgb(228, 132, 0), "Fulvous")
        'Red: 228, Green: 155, Blue: 15 Hex: E49B0F Name: Gamboge 
        ColorNames.Add(Drawing.Color.FromArgb(228, 155, 15), "Gamboge")
        'Red: 228, Green: 208, Blue: 10 Hex: E4D00A Name: Citrine 
        ColorNames.Add(Drawing.Color.FromArgb(228, 208, 10), "Citrine")
        'Red: 228, Green: 217, Blue: 111 Hex: E4D96F Name: Straw 
        ColorNames.Add(Drawing.Color.FromArgb(228, 217, 111), "Straw")
        'Red: 229, Green: 43, Blue: 80 Hex: E52B50 Name: Amaranth 
        ColorNames.Add(Drawing.Color.FromArgb(229, 43, 80), "Amaranth")
        'Red: 229, Green: 170, Blue: 112 Hex: E5AA70 Name: Fawn 
        ColorNames.Add(Drawing.Color.FromArgb(229, 170, 112), "Fawn")
        'Red: 229, Green: 183, Blue: 59 Hex: E5B73B Name: Meat brown 
        ColorNames.Add(Drawing.Color.FromArgb(229, 183, 59), "Meat brown")
        'Red: 229, Green: 228, Blue: 226 Hex: E5E4E2 Name: Platinum 
        ColorNames.Add(Drawing.Color.FromArgb(229, 228, 226), "Platinum")
        'Red: 230, Green: 32, Blue: 32 Hex: E62020 Name: Lust 
        ColorNames.Add(Drawing.Color.FromArgb(230, 32, 32), "Lust")
        'Red: 230, Green: 103, Blue: 113 Hex: E66771 Name: Light carmine pink 
        ColorNames.Add(Drawing.Color.FromArgb(230, 103, 113), "Light carmine pink")
        'Red: 230, Green: 143, Blue: 172 Hex: E68FAC Name: Light Thulian pink 
        ColorNames.Add(Drawing.Color.FromArgb(230, 143, 172), "Light Thulian pink")
        'Red: 230, Green: 190, Blue: 138 Hex: E6BE8A Name: Pale gold 
        ColorNames.Add(Drawing.Color.FromArgb(230, 190, 138), "Pale gold")
        'Red: 230, Green: 226, Blue: 0 Hex: E6E200 Name: Peridot 
        ColorNames.Add(Drawing.Color.FromArgb(230, 226, 0), "Peridot")
        'Red: 230, Green: 230, Blue: 250 Hex: E6E6FA Name: Lavender 
        ColorNames.Add(Drawing.Color.FromArgb(230, 230, 250), "Lavender")
        'Red: 230, Green: 232, Blue: 250 Hex: E6E8FA Name: Glitter 
        ColorNames.Add(Drawing.Color.FromArgb(230, 232, 250), "Glitter")
        'Red: 231, Green: 84, Blue: 128 Hex: E75480 Name: Dark pink 
        ColorNames.Add(Drawing.Color.FromArgb(231, 84, 128), "Dark pink")
        'Red: 231, Green: 172, Blue: 207 Hex: E7ACCF Name: Pink pearl 
        ColorNames.Add(Drawing.Color.FromArgb(231, 172, 207), "Pink pearl")
        'Red: 231, Green: 254, Blue: 255 Hex: E7FEFF Name: Bubbles 
        ColorNames.Add(Drawing.Color.FromArgb(231, 254, 255), "Bubbles")
        'Red: 232, Green: 0, Blue: 13 Hex: E8000D Name: KU Crimson 
        ColorNames.Add(Drawing.Color.FromArgb(232, 0, 13), "KU Crimson")
        'Red: 233, Green: 105, Blue: 44 Hex: E9692C Name: Deep carrot orange 
        ColorNames.Add(Drawing.Color.FromArgb(233, 105, 44), "Deep carrot orange")
        'Red: 233, Green: 116, Blue: 81 Hex: E97451 Name: Burnt sienna 
        ColorNames.Add(Drawing.Color.FromArgb(233, 116, 81), "Burnt sienna")
        'Red: 233, Green: 150, Blue: 122 Hex: E9967A Name: Dark salmon 
        ColorNames.Add(Drawing.Color.FromArgb(233, 150, 122), "Dark salmon")
        'Red: 233, Green: 214, Blue: 107 Hex: E9D66B Name: Hansa yellow 
        ColorNames.Add(Drawing.Color.FromArgb(233, 214, 107), "Hansa yellow")
        'Red: 234, Green: 224, Blue: 200 Hex: EAE0C8 Name: Pearl 
        ColorNames.Add(Drawing.Color.FromArgb(234, 224, 200), "Pearl")
        'Red: 235, Green: 76, Blue: 66 Hex: EB4C42 Name: Carmine pink 
        ColorNames.Add(Drawing.Color.FromArgb(235, 76, 66), "Carmine pink")
        'Red: 236, Green: 59, Blue: 131 Hex: EC3B83 Name: Cerise pink 
        ColorNames.Add(Drawing.Color.FromArgb(236, 59, 131), "Cerise pink")
        'Red: 236, Green: 213, Blue: 64 Hex: ECD540 Name: Sandstorm 
        ColorNames.Add(Drawing.Color.FromArgb(236, 213, 64), "Sandstorm")
        'Red: 236, Green: 235, Blue: 189 Hex: ECEBBD Name: Pale spring bud 
        ColorNames.Add(Drawing.Color.FromArgb(236, 235, 189), "Pale spring bud")
        'Red: 237, Green: 135, Blue: 45 Hex: ED872D Name: Cadmium orange 
        ColorNames.Add(Drawing.Color.FromArgb(237, 135, 45), "Cadmium orange")
        'Red: 237, Green: 145, Blue: 33 Hex: ED9121 Name: Carrot orange 
        ColorNames.Add(Drawing.Color.FromArgb(237, 145, 33), "Carrot orange")
        'Red: 237, Green: 201, Blue: 175 Hex: EDC9AF Name: Desert sand 
        ColorNames.Add(Drawing.Color.FromArgb(237, 201, 175), "Desert sand")
        'Red: 238, Green: 130, Blue: 238 Hex: EE82EE Name: Violet 
        ColorNames.Add(Drawing.Color.FromArgb(238, 130, 238), "Violet")
        'Red: 238, Green: 220, Blue: 130 Hex: EEDC82 Name: Flax 
        ColorNames.Add(Drawing.Color.FromArgb(238, 220, 130), "Flax")
        'Red: 238, Green: 230, Blue: 0 Hex: EEE600 Name: Titanium yellow 
        ColorNames.Add(Drawing.Color.FromArgb(238, 230, 0), "Titanium yellow")
        'Red: 238, Green: 232, Blue: 170 Hex: EEE8AA Name: Pale goldenrod 
        ColorNames.Add(Drawing.Color.FromArgb(238, 232, 170), "Pale goldenrod")
        'Red: 239, Green: 48, Blue: 56 Hex: EF3038 Name: Deep carmine pink 
        ColorNames.Add(Drawing.Color.FromArgb(239, 48, 56), "Deep carmine pink")
        'Red: 239, Green: 152, Blue: 170 Hex: EF98AA Name: Mauvelous 
        ColorNames.Add(Drawing.Color.FromArgb(239, 152, 170), "Mauvelous")
        'Red: 239, Green: 222, Blue: 205 Hex: EFDECD Name: Almond 
        ColorNames.Add(Drawing.Color.FromArgb(239, 222, 205), "Almond")
        'Red: 240, Green: 128, Blue: 128 Hex: F08080 Name: Light coral 
        ColorNames.Add(Drawing.Color.FromArgb(240, 128, 128), "Light coral")
        'Red: 240, Green: 220, Blue: 130 Hex: F0DC82 Name: Buff 
        ColorNames.Add(Drawing.Color.FromArgb(240, 220, 130), "Buff")
        'Red: 240, Green: 225, Blue: 48 Hex: F0E130 Name: Dandelion 
        ColorNames.Add(Drawing.Color.FromArgb(240, 225, 48), "Dandelion")
        'Red: 240, Green: 230, Blue: 140 Hex: F0E68C Name: Light khaki 
        ColorNames.Add(Drawing.Color.FromArgb(240, 230, 140), "Light khaki")
        'Red: 240, Green: 234, Blue: 214 Hex: F0EAD6 Name: Eggshell 
        ColorNames.Add(Drawing.Color.FromArgb(240, 234, 214), "Eggshell")
        'Red: 240, Green: 248, Blue: 255 Hex: F0F8FF Name: Alice blue 
        ColorNames.Add(Drawing.Color.FromArgb(240, 248, 255), "Alice blue")
        'Red: 240, Green: 255, Blue: 240 Hex: F0FFF0 Name: Honeydew 
        ColorNames.Add(Drawing.Color.FromArgb(240, 255, 240), "Honeydew")
        'Red: 240, Green: 255, Blue: 255 Hex: F0FFFF Name: Azure mist/web 
        ColorNames.Add(Drawing.Color.FromArgb(240, 255, 255), "Azure mist/web")
        'Red: 242, Green: 133, Blue: 0 Hex: F28500 Name: Tangerine 
        ColorNames.Add(Drawing.Color.FromArgb(242, 133, 0), "Tangerine")
        'Red: 242, Green: 243, Blue: 244 Hex: F2F3F4 Name: Anti-flash white 
        ColorNames.Add(Drawing.Color.FromArgb(242, 243, 244), "Anti-flash white")
        'Red: 243, Green: 229, Blue: 171 Hex: F3E5AB Name: Vanilla 
        ColorNames.Add(Drawing.Color.FromArgb(243, 229, 171), "Vanilla")
        'Red: 244, Green: 0, Blue: 161 Hex: F400A1 Name: Fashion fuchsia 
        ColorNames.Add(Drawing.Color.FromArgb(244, 0, 161), "Fashion fuchsia")
        'Red: 244, Green: 154, Blue: 194 Hex: F49AC2 Name: Pastel magenta 
        ColorNames.Add(Drawing.Color.FromArgb(244, 154, 194), "Pastel magenta")
        'Red: 244, Green: 164, Blue: 96 Hex: F4A460 Name: Sandy brown 
        ColorNames.Add(Drawing.Color.FromArgb(244, 164, 96), "Sandy brown")
        'Red: 244, Green: 187, Blue: 255 Hex: F4BBFF Name: Brilliant lavender 
        ColorNames.Add(Drawing.Color.FromArgb(244, 187, 255), "Brilliant lavender")
        'Red: 244, Green: 194, Blue: 194 Hex: F4C2C2 Name: Baby pink 
        ColorNames.Add(Drawing.Color.FromArgb(244, 194, 194), "Baby pink")
        'Red: 244, Green: 196, Blue: 48 Hex: F4C430 Name: Saffron 
        ColorNames.Add(Drawing.Color.FromArgb(244, 196, 48), "Saffron")
        'Red: 244, Green: 240, Blue: 236 Hex: F4F0EC Name: Isabelline 
        ColorNames.Add(Drawing.Color.FromArgb(244, 240, 236), "Isabelline")
        'Red: 245, Green: 105, Blue: 145 Hex: F56991 Name: Light Crimson 
        ColorNames.Add(Drawing.Color.FromArgb(245, 105, 145), "Light Crimson")
        'Red: 245, Green: 222, Blue: 179 Hex: F5DEB3 Name: Wheat 
        ColorNames.Add(Drawing.Color.FromArgb(245, 222, 179), "Wheat")
        'Red: 245, Green: 245, Blue: 220 Hex: F5F5DC Name: Beige 
        ColorNames.Add(Drawing.Color.FromArgb(245, 245, 220), "Beige")
        'Red: 245, Green: 245, Blue: 245 Hex: F5F5F5 Name: White smoke 
        ColorNames.Add(Drawing.Color.FromArgb(245, 245, 245), "White smoke")
        'Red: 245, Green: 255, Blue: 250 Hex: F5FFFA Name: Mint cream 
        ColorNames.Add(Drawing.Color.FromArgb(245, 255, 250), "Mint cream")
        'Red: 246, Green: 74, Blue: 138 Hex: F64A8A Name: French rose 
        ColorNames.Add(Drawing.Color.FromArgb(246, 74, 138), "French rose")
        'Red: 246, Green: 173, Blue: 198 Hex: F6ADC6 Name: Nadeshiko pink 
        ColorNames.Add(Drawing.Color.FromArgb(246, 173, 198), "Nadeshiko pink")
        'Red: 247, Green: 83, Blue: 148 Hex: F75394 Name: Violet Red 
        ColorNames.Add(Drawing.Color.FromArgb(247, 83, 148), "Violet Red")
        'Red: 247, Green: 127, Blue: 190 Hex: F77FBE Name: Persian pink 
        ColorNames.Add(Drawing.Color.FromArgb(247, 127, 190), "Persian pink")
        'Red: 247, Green: 143, Blue: 167 Hex: F78FA7 Name: Pink Sherbet 
        ColorNames.Add(Drawing.Color.FromArgb(247, 143, 167), "Pink Sherbet")
        'Red: 247, Green: 233, Blue: 142 Hex: F7E98E Name: Flavescent 
        ColorNames.Add(Drawing.Color.FromArgb(247, 233, 142), "Flavescent")
        'Red: 248, Green: 131, Blue: 121 Hex: F88379 Name: Coral pink 
        ColorNames.Add(Drawing.Color.FromArgb(248, 131, 121), "Coral pink")
        'Red: 248, Green: 213, Blue: 104 Hex: F8D568 Name: Orange Yellow 
        ColorNames.Add(Drawing.Color.FromArgb(248, 213, 104), "Orange Yellow")
        'Red: 248, Green: 222, Blue: 126 Hex: F8DE7E Name: Jasmine 
        ColorNames.Add(Drawing.Color.FromArgb(248, 222, 126), "Jasmine")
        'Red: 248, Green: 244, Blue: 255 Hex: F8F4FF Name: Magnolia 
        ColorNames.Add(Drawing.Color.FromArgb(248, 244, 255), "Magnolia")
        'Red: 248, Green: 248, Blue: 255 Hex: F8F8FF Name: Ghost white 
        ColorNames.Add(Drawing.Color.FromArgb(248, 248, 255), "Ghost white")
        'Red: 249, Green: 66, Blue: 158 Hex: F9429E Name: Rose bonbon 
        ColorNames.Add(Drawing.Color.FromArgb(249, 66, 158), "Rose bonbon")
        'Red: 249, Green: 77, Blue: 0 Hex: F94D00 Name: Tangelo 
        ColorNames.Add(Drawing.Color.FromArgb(249, 77, 0), "Tangelo")
        'Red: 249, Green: 132, Blue: 229 Hex: F984E5 Name: Pale magenta 
        ColorNames.Add(Drawing.Color.FromArgb(249, 132, 229), "Pale magenta")
        'Red: 249, Green: 132, Blue: 239 Hex: F984EF Name: Light fuchsia pink 
        ColorNames.Add(Drawing.Color.FromArgb(249, 132, 239), "Light fuchsia pink")
        'Red: 250, Green: 214, Blue: 165 Hex: FAD6A5 Name: Champagne 
        ColorNames.Add(Drawing.Color.FromArgb(250, 214, 165), "Champagne")
        'Red: 250, Green: 218, Blue: 94 Hex: FADA5E Name: Jonquil 
        ColorNames.Add(Drawing.Color.FromArgb(250, 218, 94), "Jonquil")
        'Red: 250, Green: 218, Blue: 221 Hex: FADADD Name: Pale pink 
        ColorNames.Add(Drawing.Color.FromArgb(250, 218, 221), "Pale pink")
        'Red: 250, Green: 223, Blue: 173 Hex: FADFAD Name: Peach yellow 
        ColorNames.Add(Drawing.Color.FromArgb(250, 223, 173), "Peach yellow")
        'Red: 250, Green: 231, Blue: 181 Hex: FAE7B5 Name: Banana Mania 
        ColorNames.Add(Drawing.Color.FromArgb(250, 231, 181), "Banana Mania")
        'Red: 250, Green: 235, Blue: 215 Hex: FAEBD7 Name: Antique white 
        ColorNames.Add(Drawing.Color.FromArgb(250, 235, 215), "Antique white")
        'Red: 250, Green: 240, Blue: 190 Hex: FAF0BE Name: Blond 
        ColorNames.Add(Drawing.Color.FromArgb(250, 240, 190), "Blond")
        'Red: 250, Green: 240, Blue: 230 Hex: FAF0E6 Name: Linen 
        ColorNames.Add(Drawing.Color.FromArgb(250, 240, 230), "Linen")
        'Red: 250, Green: 250, Blue: 210 Hex: FAFAD2 Name: Light goldenrod yellow 
        ColorNames.Add(Drawing.Color.FromArgb(250, 250, 210), "Light goldenrod yellow")
        'Red: 251, Green: 96, Blue: 127 Hex: FB607F Name: Brink pink 
        ColorNames.Add(Drawing.Color.FromArgb(251, 96, 127), "Brink pink")
        'Red: 251, Green: 160, Blue: 227 Hex: FBA0E3 Name: Lavender rose 
        ColorNames.Add(Drawing.Color.FromArgb(251, 160, 227), "Lavender rose")
        'Red: 251, Green: 174, Blue: 210 Hex: FBAED2 Name: Lavender pink 
        ColorNames.Add(Drawing.Color.FromArgb(251, 174, 210), "Lavender pink")
        'Red: 251, Green: 204, Blue: 231 Hex: FBCCE7 Name: Classic rose 
        ColorNames.Add(Drawing.Color.FromArgb(251, 204, 231), "Classic rose")
        'Red: 251, Green: 206, Blue: 177 Hex: FBCEB1 Name: Apricot 
        ColorNames.Add(Drawing.Color.FromArgb(251, 206, 177), "Apricot")
        'Red: 251, Green: 236, Blue: 93 Hex: FBEC5D Name: Maize 
        ColorNames.Add(Drawing.Color.FromArgb(251, 236, 93), "Maize")
        'Red: 252, Green: 15, Blue: 192 Hex: FC0FC0 Name: Shocking pink 
        ColorNames.Add(Drawing.Color.FromArgb(252, 15, 192), "Shocking pink")
        'Red: 252, Green: 108, Blue: 133 Hex: FC6C85 Name: Wild Watermelon 
        ColorNames.Add(Drawing.Color.FromArgb(252, 108, 133), "Wild Watermelon")
        'Red: 252, Green: 116, Blue: 253 Hex: FC74FD Name: Pink Flamingo 
        ColorNames.Add(Drawing.Color.FromArgb(252, 116, 253), "Pink Flamingo")
        'Red: 252, Green: 137, Blue: 172 Hex: FC89AC Name: Tickle Me Pink 
        ColorNames.Add(Drawing.Color.FromArgb(252, 137, 172), "Tickle Me Pink")
        'Red: 252, Green: 142, Blue: 172 Hex: FC8EAC Name: Flamingo pink 
        ColorNames.Add(Drawing.Color.FromArgb(252, 142, 172), "Flamingo pink")
        'Red: 252, Green: 194, Blue: 0 Hex: FCC200 Name: Golden poppy 
        ColorNames.Add(Drawing.Color.FromArgb(252, 194, 0), "Golden poppy")
        'Red: 252, Green: 247, Blue: 94 Hex: FCF75E Name: Icterine 
        ColorNames.Add(Drawing.Color.FromArgb(252, 247, 94), "Icterine")
        'Red: 253, Green: 14, Blue: 53 Hex: FD0E35 Name: Tractor red 
        ColorNames.Add(Drawing.Color.FromArgb(253, 14, 53), "Tractor red")
        'Red: 253, Green: 94, Blue: 83 Hex: FD5E53 Name: Sunset Orange 
        ColorNames.Add(Drawing.Color.FromArgb(253, 94, 83), "Sunset Orange")
        'Red: 253, Green: 188, Blue: 180 Hex: FDBCB4 Name: Melon 
        ColorNames.Add(Drawing.Color.FromArgb(253, 188, 180), "Melon")
        'Red: 253, Green: 213, Blue: 177 Hex: FDD5B1 Name: Light apricot 
        ColorNames.Add(Drawing.Color.FromArgb(253, 213, 177), "Light apricot")
        'Red: 253, Green: 221, Blue: 230 Hex: FDDDE6 Name: Piggy pink 
        ColorNames.Add(Drawing.Color.FromArgb(253, 221, 230), "Piggy pink")
        'Red: 253, Green: 238, Blue: 0 Hex: FDEE00 Name: Aureolin 
        ColorNames.Add(Drawing.Color.FromArgb(253, 238, 0), "Aureolin")
        'Red: 253, Green: 245, Blue: 230 Hex: FDF5E6 Name: Old lace 
        ColorNames.Add(Drawing.Color.FromArgb(253, 245, 230), "Old lace")
        'Red: 253, Green: 253, Blue: 150 Hex: FDFD96 Name: Pastel yellow 
        ColorNames.Add(Drawing.Color.FromArgb(253, 253, 150), "Pastel yellow")
        'Red: 254, Green: 40, Blue: 162 Hex: FE28A2 Name: Persian rose 
        ColorNames.Add(Drawing.Color.FromArgb(254, 40, 162), "Persian rose")
        'Red: 254, Green: 78, Blue: 218 Hex: FE4EDA Name: Purple pizzazz 
        ColorNames.Add(Drawing.Color.FromArgb(254, 78, 218), "Purple pizzazz")
        'Red: 254, Green: 89, Blue: 194 Hex: FE59C2 Name: Neon fuchsia 
        ColorNames.Add(Drawing.Color.FromArgb(254, 89, 194), "Neon fuchsia")
        'Red: 254, Green: 111, Blue: 94 Hex: FE6F5E Name: Bittersweet 
        ColorNames.Add(Drawing.Color.FromArgb(254, 111, 94), "Bittersweet")
        'Red: 254, Green: 254, Blue: 34 Hex: FEFE22 Name: Laser Lemon 
        ColorNames.Add(Drawing.Color.FromArgb(254, 254, 34), "Laser Lemon")
        'Red: 255, Green: 0, Blue: 0 Hex: FF0000 Name: Red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 0), "Red")
        'Red: 255, Green: 0, Blue: 40 Hex: FF0028 Name: Ruddy 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 40), "Ruddy")
        'Red: 255, Green: 0, Blue: 56 Hex: FF0038 Name: Carmine red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 56), "Carmine red")
        'Red: 255, Green: 0, Blue: 63 Hex: FF003F Name: Electric crimson 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 63), "Electric crimson")
        'Red: 255, Green: 0, Blue: 64 Hex: FF0040 Name: Carmine 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 64), "Carmine")
        'Red: 255, Green: 0, Blue: 79 Hex: FF004F Name: Folly 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 79), "Folly")
        'Red: 255, Green: 0, Blue: 127 Hex: FF007F Name: Rose 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 127), "Rose")
        'Red: 255, Green: 0, Blue: 255 Hex: FF00FF Name: Magenta 
        ColorNames.Add(Drawing.Color.FromArgb(255, 0, 255), "Magenta")
        'Red: 255, Green: 3, Blue: 62 Hex: FF033E Name: American rose 
        ColorNames.Add(Drawing.Color.FromArgb(255, 3, 62), "American rose")
        'Red: 255, Green: 8, Blue: 0 Hex: FF0800 Name: Candy apple red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 8, 0), "Candy apple red")
        'Red: 255, Green: 20, Blue: 147 Hex: FF1493 Name: Deep pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 20, 147), "Deep pink")
        'Red: 255, Green: 29, Blue: 206 Hex: FF1DCE Name: Hot magenta 
        ColorNames.Add(Drawing.Color.FromArgb(255, 29, 206), "Hot magenta")
        'Red: 255, Green: 32, Blue: 82 Hex: FF2052 Name: Awesome 
        ColorNames.Add(Drawing.Color.FromArgb(255, 32, 82), "Awesome")
        'Red: 255, Green: 36, Blue: 0 Hex: FF2400 Name: Scarlet 
        ColorNames.Add(Drawing.Color.FromArgb(255, 36, 0), "Scarlet")
        'Red: 255, Green: 40, Blue: 0 Hex: FF2800 Name: Ferrari Red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 40, 0), "Ferrari Red")
        'Red: 255, Green: 51, Blue: 204 Hex: FF33CC Name: Razzle dazzle rose 
        ColorNames.Add(Drawing.Color.FromArgb(255, 51, 204), "Razzle dazzle rose")
        'Red: 255, Green: 53, Blue: 94 Hex: FF355E Name: Radical Red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 53, 94), "Radical Red")
        'Red: 255, Green: 56, Blue: 0 Hex: FF3800 Name: Coquelicot 
        ColorNames.Add(Drawing.Color.FromArgb(255, 56, 0), "Coquelicot")
        'Red: 255, Green: 64, Blue: 64 Hex: FF4040 Name: Coral red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 64, 64), "Coral red")
        'Red: 255, Green: 67, Blue: 164 Hex: FF43A4 Name: Wild Strawberry 
        ColorNames.Add(Drawing.Color.FromArgb(255, 67, 164), "Wild Strawberry")
        'Red: 255, Green: 69, Blue: 0 Hex: FF4500 Name: Orange red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 69, 0), "Orange red")
        'Red: 255, Green: 79, Blue: 0 Hex: FF4F00 Name: International orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 79, 0), "International orange")
        'Red: 255, Green: 83, Blue: 73 Hex: FF5349 Name: Red Orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 83, 73), "Red Orange")
        'Red: 255, Green: 85, Blue: 163 Hex: FF55A3 Name: Brilliant rose 
        ColorNames.Add(Drawing.Color.FromArgb(255, 85, 163), "Brilliant rose")
        'Red: 255, Green: 90, Blue: 54 Hex: FF5A36 Name: Portland Orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 90, 54), "Portland Orange")
        'Red: 255, Green: 99, Blue: 71 Hex: FF6347 Name: Tomato 
        ColorNames.Add(Drawing.Color.FromArgb(255, 99, 71), "Tomato")
        'Red: 255, Green: 102, Blue: 204 Hex: FF66CC Name: Rose pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 102, 204), "Rose pink")
        'Red: 255, Green: 103, Blue: 0 Hex: FF6700 Name: Safety orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 103, 0), "Safety orange")
        'Red: 255, Green: 105, Blue: 97 Hex: FF6961 Name: Pastel red 
        ColorNames.Add(Drawing.Color.FromArgb(255, 105, 97), "Pastel red")
        'Red: 255, Green: 105, Blue: 180 Hex: FF69B4 Name: Hot pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 105, 180), "Hot pink")
        'Red: 255, Green: 110, Blue: 74 Hex: FF6E4A Name: Outrageous Orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 110, 74), "Outrageous Orange")
        'Red: 255, Green: 111, Blue: 255 Hex: FF6FFF Name: Ultra pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 111, 255), "Ultra pink")
        'Red: 255, Green: 117, Blue: 24 Hex: FF7518 Name: Pumpkin 
        ColorNames.Add(Drawing.Color.FromArgb(255, 117, 24), "Pumpkin")
        'Red: 255, Green: 119, Blue: 255 Hex: FF77FF Name: Fuchsia pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 119, 255), "Fuchsia pink")
        'Red: 255, Green: 127, Blue: 80 Hex: FF7F50 Name: Coral 
        ColorNames.Add(Drawing.Color.FromArgb(255, 127, 80), "Coral")
        'Red: 255, Green: 130, Blue: 67 Hex: FF8243 Name: Mango Tango 
        ColorNames.Add(Drawing.Color.FromArgb(255, 130, 67), "Mango Tango")
        'Red: 255, Green: 140, Blue: 0 Hex: FF8C00 Name: Dark orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 140, 0), "Dark orange")
        'Red: 255, Green: 140, Blue: 105 Hex: FF8C69 Name: Salmon 
        ColorNames.Add(Drawing.Color.FromArgb(255, 140, 105), "Salmon")
        'Red: 255, Green: 143, Blue: 0 Hex: FF8F00 Name: Princeton orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 143, 0), "Princeton orange")
        'Red: 255, Green: 145, Blue: 164 Hex: FF91A4 Name: Salmon pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 145, 164), "Salmon pink")
        'Red: 255, Green: 153, Blue: 51 Hex: FF9933 Name: Deep saffron 
        ColorNames.Add(Drawing.Color.FromArgb(255, 153, 51), "Deep saffron")
        'Red: 255, Green: 153, Blue: 102 Hex: FF9966 Name: Atomic tangerine 
        ColorNames.Add(Drawing.Color.FromArgb(255, 153, 102), "Atomic tangerine")
        'Red: 255, Green: 153, Blue: 153 Hex: FF9999 Name: Light salmon pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 153, 153), "Light salmon pink")
        'Red: 255, Green: 159, Blue: 0 Hex: FF9F00 Name: Orange peel 
        ColorNames.Add(Drawing.Color.FromArgb(255, 159, 0), "Orange peel")
        'Red: 255, Green: 160, Blue: 122 Hex: FFA07A Name: Light salmon 
        ColorNames.Add(Drawing.Color.FromArgb(255, 160, 122), "Light salmon")
        'Red: 255, Green: 160, Blue: 137 Hex: FFA089 Name: Vivid tangerine 
        ColorNames.Add(Drawing.Color.FromArgb(255, 160, 137), "Vivid tangerine")
        'Red: 255, Green: 163, Blue: 67 Hex: FFA343 Name: Neon Carrot 
        ColorNames.Add(Drawing.Color.FromArgb(255, 163, 67), "Neon Carrot")
        'Red: 255, Green: 165, Blue: 0 Hex: FFA500 Name: Orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 165, 0), "Orange")
        'Red: 255, Green: 166, Blue: 201 Hex: FFA6C9 Name: Carnation pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 166, 201), "Carnation pink")
        'Red: 255, Green: 167, Blue: 0 Hex: FFA700 Name: Chrome yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 167, 0), "Chrome yellow")
        'Red: 255, Green: 168, Blue: 18 Hex: FFA812 Name: Dark tangerine 
        ColorNames.Add(Drawing.Color.FromArgb(255, 168, 18), "Dark tangerine")
        'Red: 255, Green: 174, Blue: 66 Hex: FFAE42 Name: Yellow Orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 174, 66), "Yellow Orange")
        'Red: 255, Green: 179, Blue: 0 Hex: FFB300 Name: UCLA Gold 
        ColorNames.Add(Drawing.Color.FromArgb(255, 179, 0), "UCLA Gold")
        'Red: 255, Green: 179, Blue: 71 Hex: FFB347 Name: Pastel orange 
        ColorNames.Add(Drawing.Color.FromArgb(255, 179, 71), "Pastel orange")
        'Red: 255, Green: 182, Blue: 193 Hex: FFB6C1 Name: Light pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 182, 193), "Light pink")
        'Red: 255, Green: 183, Blue: 197 Hex: FFB7C5 Name: Cherry blossom pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 183, 197), "Cherry blossom pink")
        'Red: 255, Green: 186, Blue: 0 Hex: FFBA00 Name: Selective yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 186, 0), "Selective yellow")
        'Red: 255, Green: 188, Blue: 217 Hex: FFBCD9 Name: Cotton candy 
        ColorNames.Add(Drawing.Color.FromArgb(255, 188, 217), "Cotton candy")
        'Red: 255, Green: 189, Blue: 136 Hex: FFBD88 Name: Macaroni and Cheese 
        ColorNames.Add(Drawing.Color.FromArgb(255, 189, 136), "Macaroni and Cheese")
        'Red: 255, Green: 191, Blue: 0 Hex: FFBF00 Name: Amber 
        ColorNames.Add(Drawing.Color.FromArgb(255, 191, 0), "Amber")
        'Red: 255, Green: 192, Blue: 203 Hex: FFC0CB Name: Pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 192, 203), "Pink")
        'Red: 255, Green: 193, Blue: 204 Hex: FFC1CC Name: Bubble gum 
        ColorNames.Add(Drawing.Color.FromArgb(255, 193, 204), "Bubble gum")
        'Red: 255, Green: 196, Blue: 12 Hex: FFC40C Name: Mikado yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 196, 12), "Mikado yellow")
        'Red: 255, Green: 200, Blue: 124 Hex: FFC87C Name: Topaz 
        ColorNames.Add(Drawing.Color.FromArgb(255, 200, 124), "Topaz")
        'Red: 255, Green: 203, Blue: 164 Hex: FFCBA4 Name: Deep peach 
        ColorNames.Add(Drawing.Color.FromArgb(255, 203, 164), "Deep peach")
        'Red: 255, Green: 204, Blue: 0 Hex: FFCC00 Name: Tangerine yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 204, 0), "Tangerine yellow")
        'Red: 255, Green: 204, Blue: 51 Hex: FFCC33 Name: Sunglow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 204, 51), "Sunglow")
        'Red: 255, Green: 209, Blue: 220 Hex: FFD1DC Name: Pastel pink 
        ColorNames.Add(Drawing.Color.FromArgb(255, 209, 220), "Pastel pink")
        'Red: 255, Green: 215, Blue: 0 Hex: FFD700 Name: Gold 
        ColorNames.Add(Drawing.Color.FromArgb(255, 215, 0), "Gold")
        'Red: 255, Green: 216, Blue: 0 Hex: FFD800 Name: School bus yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 216, 0), "School bus yellow")
        'Red: 255, Green: 218, Blue: 185 Hex: FFDAB9 Name: Peach puff 
        ColorNames.Add(Drawing.Color.FromArgb(255, 218, 185), "Peach puff")
        'Red: 255, Green: 219, Blue: 88 Hex: FFDB58 Name: Mustard 
        ColorNames.Add(Drawing.Color.FromArgb(255, 219, 88), "Mustard")
        'Red: 255, Green: 222, Blue: 173 Hex: FFDEAD Name: Navajo white 
        ColorNames.Add(Drawing.Color.FromArgb(255, 222, 173), "Navajo white")
        'Red: 255, Green: 223, Blue: 0 Hex: FFDF00 Name: Golden yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 223, 0), "Golden yellow")
        'Red: 255, Green: 225, Blue: 53 Hex: FFE135 Name: Banana yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 225, 53), "Banana yellow")
        'Red: 255, Green: 228, Blue: 196 Hex: FFE4C4 Name: Bisque 
        ColorNames.Add(Drawing.Color.FromArgb(255, 228, 196), "Bisque")
        'Red: 255, Green: 228, Blue: 225 Hex: FFE4E1 Name: Misty rose 
        ColorNames.Add(Drawing.Color.FromArgb(255, 228, 225), "Misty rose")
        'Red: 255, Green: 229, Blue: 180 Hex: FFE5B4 Name: Peach 
        ColorNames.Add(Drawing.Color.FromArgb(255, 229, 180), "Peach")
        'Red: 255, Green: 235, Blue: 205 Hex: FFEBCD Name: Blanched Almond 
        ColorNames.Add(Drawing.Color.FromArgb(255, 235, 205), "Blanched Almond")
        'Red: 255, Green: 239, Blue: 0 Hex: FFEF00 Name: Canary yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 239, 0), "Canary yellow")
        'Red: 255, Green: 239, Blue: 213 Hex: FFEFD5 Name: Papaya whip 
        ColorNames.Add(Drawing.Color.FromArgb(255, 239, 213), "Papaya whip")
        'Red: 255, Green: 240, Blue: 245 Hex: FFF0F5 Name: Lavender blush 
        ColorNames.Add(Drawing.Color.FromArgb(255, 240, 245), "Lavender blush")
        'Red: 255, Green: 244, Blue: 79 Hex: FFF44F Name: Lemon Yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 244, 79), "Lemon Yellow")
        'Red: 255, Green: 245, Blue: 238 Hex: FFF5EE Name: Seashell 
        ColorNames.Add(Drawing.Color.FromArgb(255, 245, 238), "Seashell")
        'Red: 255, Green: 246, Blue: 0 Hex: FFF600 Name: Cadmium yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 246, 0), "Cadmium yellow")
        'Red: 255, Green: 247, Blue: 0 Hex: FFF700 Name: Lemon 
        ColorNames.Add(Drawing.Color.FromArgb(255, 247, 0), "Lemon")
        'Red: 255, Green: 248, Blue: 220 Hex: FFF8DC Name: Cornsilk 
        ColorNames.Add(Drawing.Color.FromArgb(255, 248, 220), "Cornsilk")
        'Red: 255, Green: 248, Blue: 231 Hex: FFF8E7 Name: Cosmic latte 
        ColorNames.Add(Drawing.Color.FromArgb(255, 248, 231), "Cosmic latte")
        'Red: 255, Green: 250, Blue: 205 Hex: FFFACD Name: Lemon chiffon 
        ColorNames.Add(Drawing.Color.FromArgb(255, 250, 205), "Lemon chiffon")
        'Red: 255, Green: 250, Blue: 240 Hex: FFFAF0 Name: Floral white 
        ColorNames.Add(Drawing.Color.FromArgb(255, 250, 240), "Floral white")
        'Red: 255, Green: 250, Blue: 250 Hex: FFFAFA Name: Snow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 250, 250), "Snow")
        'Red: 255, Green: 253, Blue: 208 Hex: FFFDD0 Name: Cream 
        ColorNames.Add(Drawing.Color.FromArgb(255, 253, 208), "Cream")
        'Red: 255, Green: 255, Blue: 0 Hex: FFFF00 Name: Yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 0), "Yellow")
        'Red: 255, Green: 255, Blue: 49 Hex: FFFF31 Name: Daffodil 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 49), "Daffodil")
        'Red: 255, Green: 255, Blue: 102 Hex: FFFF66 Name: Unmellow Yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 102), "Unmellow Yellow")
        'Red: 255, Green: 255, Blue: 153 Hex: FFFF99 Name: Canary 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 153), "Canary")
        'Red: 255, Green: 255, Blue: 237 Hex: FFFFED Name: Light yellow 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 237), "Light yellow")
        'Red: 255, Green: 255, Blue: 240 Hex: FFFFF0 Name: Ivory 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 240), "Ivory")
        'Red: 255, Green: 255, Blue: 255 Hex: FFFFFF Name: White 
        ColorNames.Add(Drawing.Color.FromArgb(255, 255, 255), "White")
    End Sub
End Class
End Namespace
