''' <summary>
''' The icon set Form1 puts on the tree: devices (i...) and sensor categories and sensors (s...).
''' </summary>
Module IconChange
    ''' <summary>
    ''' All fields stay Nothing until defaulticonset runs. Tree nodes hold these Image objects, and
    ''' the tests compare node icons with them by reference.
    ''' </summary>
    Public icomputer As Image
    Public imb As Image
    Public icpu As Image
    Public igpu As Image
    Public iram As Image
    Public ihdd As Image
    Public ibattery As Image
    Public inetwork As Image
    ''' <summary>
    ''' Also the icon of the Other sensor category, as Form1Tests expects.
    ''' </summary>
    Public iother As Image
    Public sclock As Image
    Public sload As Image
    Public stemp As Image
    Public spower As Image
    Public sfan As Image
    Public svoltage As Image
    Public susage As Image
    Public spercent As Image
    Public sdischargerate As Image
    Public schargerate As Image
    Public schemistry As Image
    Public smanufacturer As Image
    Public sdesigncapacity As Image
    Public shealth As Image
    Public sdownload As Image
    Public supload As Image

    ''' <summary>
    ''' Each My.Resources image property builds a new Image when read, so a second call fills every
    ''' field with new objects that icons already set on nodes do not share.
    ''' </summary>
    Public Sub defaulticonset()
        icomputer = My.Resources.icomputer
        imb = My.Resources.imb
        icpu = My.Resources.icpu
        igpu = My.Resources.igpu
        iram = My.Resources.iram
        ihdd = My.Resources.ihdd
        ibattery = My.Resources.ibattery
        inetwork = My.Resources.inetwork
        iother = My.Resources.iother
        sclock = My.Resources.sclock
        sload = My.Resources.sload
        stemp = My.Resources.stemp
        spower = My.Resources.spower
        sfan = My.Resources.sfan
        svoltage = My.Resources.svoltage
        susage = My.Resources.susage
        spercent = My.Resources.spercent
        sdischargerate = My.Resources.sdischargerate
        schargerate = My.Resources.schargerate
        schemistry = My.Resources.schemistry
        smanufacturer = My.Resources.smanufacturer
        sdesigncapacity = My.Resources.sdesigncapacity
        shealth = My.Resources.shealth
        sdownload = My.Resources.sdownload
        supload = My.Resources.supload
    End Sub
End Module
