namespace DortaNor.Sharp
{
    /// <summary>
    /// https://msdn.microsoft.com/en-us/library/ee330730.aspx#browser_emulation
    /// </summary>
    public enum BrowserEmulationVersion
    {
        /// <summary>
        /// Internet Explorer 7. Webpages are displayed in IE7 Standards mode, regardless of the !DOCTYPE directive.
        /// 0x1B58 (7000) or 0x0000 (default)
        /// </summary>
        Default = 0,

        /// <summary>
        /// 	Internet Explorer 7. Webpages are displayed in IE7 Standards mode, regardless of the !DOCTYPE directive.
        /// 0x1B58 (7000)
        /// </summary>
        Version7 = 7000,

        /// <summary>
        /// 	Internet Explorer 8. Webpages containing standards-based !DOCTYPE directives are displayed in IE8 Standards mode.
        /// 0x1F40 (8000)
        /// </summary>
        Version8 = 8000,

        /// <summary>
        /// 	Internet Explorer 8. Webpages containing standards-based !DOCTYPE directives are displayed in IE8 mode.
        /// 0x22B8 (8888)
        /// </summary>
        Version8Standards = 8888,

        /// <summary>
        /// 	Internet Explorer 9. Webpages containing standards-based !DOCTYPE directives are displayed in IE9 mode.
        /// 0x2328 (9000)
        /// </summary>
        Version9 = 9000,

        /// <summary>
        ///Internet Explorer 9. Webpages containing standards-based !DOCTYPE directives are displayed in IE9 mode.
        /// 0x270F (9999)
        /// </summary>
        Version9Standards = 9999,

        /// <summary>
        ///Internet Explorer 10. Overrides !DOCTYPE declaration. Webpages are always rendered in IE10 Standards mode, regardless of the !DOCTYPE directive.
        /// 0x2710 (10000)
        /// </summary>
        Version10 = 10000,

        /// <summary>
        ///Internet Explorer 10. Webpages are displayed in IE10 Quirks mode or IE9 Standards mode, respectively, based on the !DOCTYPE directive.
        /// 0x2711 (10001)
        /// </summary>
        Version10Standards = 10001,

        /// <summary>
        ///Internet Explorer 11. Webpages containing standards-based !DOCTYPE are displayed in IE11 edge mode.
        /// 0x2AF8 (11000)
        /// </summary>
        Version11 = 11000,

        /// <summary>
        ///Internet Explorer 11. Webpages containing standards-based !DOCTYPE are displayed in IE11 edge mode.
        /// 0x2AF9 (11001)
        /// </summary>
        Version11Edge = 11001
    }
}
