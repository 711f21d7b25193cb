Module pdfviewerenums
    ''' <summary>
    ''' A variable of any enum here that was never assigned holds 0, so the zero member is the
    ''' default. Here that is doc.
    ''' </summary>
    Enum Printcontent
        '
        ' Zusammenfassung:
        '     Prints the document only.
        ''' Prints the document only.
        doc = 0
        '
        ' Zusammenfassung:
        '     Prints the document with all visible annotations or comments.
        ''' Prints the document with all visible annotations or comments.
        docAndComments = 1
        '
        ' Zusammenfassung:
        '     Prints form fields only.
        ''' Prints form fields only.
        formFieldsOnly = 2
    End Enum

    ''' <summary>
    ''' Left has the value 0, so it is the binding used when none is set.
    ''' </summary>
    Enum BookletBinding
        '
        ' Zusammenfassung:
        '     Custom. Indicates how the pages will vary depending on the direction the binding
        '     is desired. For a left-to-right reading orientation, pages should scale to the
        '     left edge of the paper.
        ''' Custom. Indicates how the pages will vary depending on the direction the binding is desired. For a left-to-right reading orientation, pages should scale to the
        ''' left edge of the paper.
        Left = 0
        '
        ' Zusammenfassung:
        '     Custom. Indicates how the pages will vary depending on the direction the binding
        '     is desired. For a right to left reading orientation, the pages should scale to
        '     the right edge of the paper.
        ''' Custom. Indicates how the pages will vary depending on the direction the binding is desired. For a right to left reading orientation, the pages should scale to the right edge of the paper.
        Right = 1
        '
        ' Zusammenfassung:
        '     Custom. Indicates how the pages will vary depending on the direction the binding
        '     is desired. For a left-to-right reading orientation, pages should scale to the
        '     left edge of each printed sheet.
        ''' Custom. Indicates how the pages will vary depending on the direction the binding is desired. For a left-to-right reading orientation, pages should scale to the left edge of each printed sheet.
        LeftTall = 2
        '
        ' Zusammenfassung:
        '     Custom. Indicates how the pages will vary depending on the direction the binding
        '     is desired. For a right to left reading orientation, the pages should scale to
        '     the left edge of each printed sheet.
        ''' Custom. Indicates how the pages will vary depending on the direction the binding is desired. For a right to left reading orientation, the pages should scale to the left edge of each printed sheet.
        RightTal = 3
    End Enum

    ''' <summary>
    ''' Horizontal has the value 0, so it is the order used when none is set.
    ''' </summary>
    Enum nUpPageOrder
        '
        ' Zusammenfassung:
        '     Indicates to display multiple pages on one physical page in a horizontal
        '     form.
        ''' Indicates to display multiple pages on one physical page in a horizontal form.
        Horizontal = 0
        '
        ' Zusammenfassung:
        '     Indicates to display multiple pages on one physical page in a reverse horizontal
        '     form.
        ''' Indicates to display multiple pages on one physical page in a reverse horizontal form.
        HorizontalReversed = 1
        '
        ' Zusammenfassung:
        '     Indicates to display multiple pages on one physical page in a vertical form.
        ''' Indicates to display multiple pages on one physical page in a vertical form.
        Vertical = 2
        '
        ' Zusammenfassung:
        '     Indicates to display multiple pages on one physical page in a reverse vertical
        '     form.
        ''' Indicates to display multiple pages on one physical page in a reverse vertical form.
        VerticalReversed = 3
    End Enum

    ''' <summary>
    ''' none has the value 0, so an unset scaling prints without scaling.
    ''' </summary>
    Enum scalehandling
        none = 0    'Prints page to the size of the media size of the print, no scaling occurs.
        fit = 1     'Prints page to the size of the print media size.
        shrink = 2  'Shrink pages, only if larger than the print media size.
        nUp = 3     'Multiple pages are printed on a single physical page.
        booklet = 4 'Multiple pages in a pre-defined modular order, based upon the total number of pages.
    End Enum

    Enum BookletDuplexMode
        '
        ' Zusammenfassung:
        '     Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_BOTH_SIDES
        '     mode. Printing on both sides of a sheet of paper.
        ''' Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_BOTH_SIDES mode. Printing on both sides of a sheet of paper.
        BothSides = 0
        '
        ' Zusammenfassung:
        '     Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_FRONT_SIDE_ONLY
        '     mode. Only print odd pages/one side.
        ''' Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_FRONT_SIDE_ONLY mode. Only print odd pages/one side.
        FrontSideOnly = 1
        '
        ' Zusammenfassung:
        '     Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_BACK_SIDE_ONLY
        '     mode. Only print even pages/back side.
        ''' Maps to the SYDNPRINTSETUPLib.PRINT_SETUP_DUPLEX.PRINT_SETUP_DUPLEX_BACK_SIDE_ONLY mode. Only print even pages/back side.
        BackSideOnly = 2
    End Enum

    ''' <summary>
    ''' Every value is a separate bit starting at 64 and none is 0. A variable that was never
    ''' assigned therefore matches no member.
    ''' </summary>
    Public Enum VPageMode
        '
        ' Zusammenfassung:
        '     Show neither document outline nor thumbnail images.
        ''' Show neither document outline nor thumbnail images.		
        UseNone = 64
        '
        ' Zusammenfassung:
        '     Show document outline when PDF file is opened.
        ''' Show document outline when PDF file is opened.		
        UseOutlines = 128
        '
        ' Zusammenfassung:
        '     Show thumbnail images when PDF file is opened.
        ''' Show thumbnail images when PDF file is opened.		
        UseThumbs = 256
        '
        ' Zusammenfassung:
        '     Show document in full-screen mode when PDF file is opened.
        ''' Show document in full-screen mode when PDF file is opened.		
        FullScreen = 512
    End Enum

    ''' <summary>
    ''' The values are the separate bits 1, 2, 4 and 8 with no zero member, so a variable that was
    ''' never assigned matches no layout.
    ''' </summary>
    Public Enum VPageLayout
        '
        ' Zusammenfassung:
        '     Display one page of the document at a time.
        ''' Display one page of the document at a time.	
        SinglePage = 1
        '
        ' Zusammenfassung:
        '     Display a single column of pages.
        ''' Display a single column of pages.	
        OneColumn = 2
        '
        ' Zusammenfassung:
        '     Display the pages in two columns, with odd-numbered pages on the left.
        ''' Display the pages in two columns, with odd-numbered pages on the left.	
        TwoColumnLeft = 4
        '
        ' Zusammenfassung:
        '     Display the pages in two columns, with odd-numbered pages on the right.
        ''' Display the pages in two columns, with odd-numbered pages on the right.	
        TwoColumnRight = 8
    End Enum

    ''' <summary>
    ''' None is 0 and is the default even though it is listed last. The numeric order of the members
    ''' differs from the order in which they are listed.
    ''' </summary>
    Enum duplexmode
        DUPLEXFLIPLONGEDGE = 1          'Double-sided printing, Document vertical, as in book
        DUPLEXFLIPSHORTEDGE = 2         'Double-sided printing, Document horizontal, as in pad
        SIMPLEX = 3                     'Single-sided printing
        None = 0
    End Enum

    ''' <summary>
    ''' notset is the default. Printwithnetdialog always sets silent or withdialog before calling
    ''' PrintPDf, so notset never reaches the print call from there.
    ''' </summary>
    Enum PrintAction
        ''' This property is not set - the PDF Document uses the default.
        notset = 0
        ''' A dialog box appears to ask the user which printer to use and other questions.
        withdialog = 1
        ''' The PDF document silently prints to the default or selected printer.
        silent = 2
    End Enum

    ''' <summary>
    ''' All has the value 0, so an unset filter prints both odd and even pages.
    ''' </summary>
    Enum oddoreven
        ''' Print both odd and even pages
        All = 0
        ''' Print only odd pages
        Odd = 1
        ''' Print only even pages
        Even = 2
    End Enum

    ''' <summary>
    ''' notset is 0, so a colour mode that was never chosen can be told apart from an explicit
    ''' monochrom or color.
    ''' </summary>
    Enum colormode
        notset = 0
        monochrom = 1
        color = 2
    End Enum

    ''' <summary>
    ''' An explicit SortOff is 2, not 0, so it stays distinct from NotSet.
    ''' </summary>
    Enum collate
        NotSet = 0
        SortON = 1
        SortOff = 2
    End Enum

End Module
