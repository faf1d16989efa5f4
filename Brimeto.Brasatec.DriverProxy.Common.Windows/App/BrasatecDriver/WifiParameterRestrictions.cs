/*
 * Exposes a bridge-layer restrictions proxy through the driver's Wi-Fi configuration interfaces
 * and translates between the public CountryCode enum and the bridge's CountryCodeProxy enum. It
 * caches nothing. Every property getter and setter forwards straight to the proxy held in
 * m_proxyObject, so a read reflects whatever the proxy reports at that moment. Country values pass
 * through the nested CountryCodeMap in both directions: calls going out to the proxy use
 * MapKeyToValue, and results coming back use MapValueToKey. The same proxy object is also exposed
 * as its specific restrictions type and, through the explicit IProxyObjectHolder implementation,
 * as a general IWifiParameterProxy.
 */
namespace App.BrasatecDriver
{
    using System.Collections.Generic;

    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.Interfaces.WifiConfiguration;

    /// <summary>
    /// Adapter that fulfils three contracts with one wrapped proxy: the restrictions interface
    /// callers configure, the generic IWifiParameter that reports its kind, and the holder
    /// interface that hands the proxy back to bridge code.
    /// </summary>
    class WifiParameterRestrictions : IWifiParameterRestrictions, IWifiParameter, IProxyObjectHolder<IWifiParameterProxy>
    {
        /// <summary>
        /// The only state in the class. It is assigned once in the constructor and never replaced,
        /// so every member talks to the same proxy for the lifetime of this wrapper.
        /// </summary>
        private readonly IWifiParameterRestrictionsProxy m_proxyObject;

        /// <summary>
        /// Stores the proxy as given, with no check or copy. A null argument is accepted here, but
        /// any later member access then throws a NullReferenceException when it calls a method
        /// through Proxy.
        /// </summary>
        public WifiParameterRestrictions(IWifiParameterRestrictionsProxy proxyObject)
        {
            m_proxyObject = proxyObject;
        }

        /// <summary>
        /// Typed access to the wrapped proxy. The members below call through this property, and the
        /// explicit holder implementation at the end returns the same object under its base
        /// interface type.
        /// </summary>
        public IWifiParameterRestrictionsProxy Proxy
        {
            get
            {
                return m_proxyObject;
            }
        }

        /// <summary>
        /// Has nothing to refresh, because no field mirrors proxy state. Every property below reads
        /// and writes the proxy directly on each access.
        /// </summary>
        public void UpdateFromProxy()
        {
        }
    
        /// <summary>
        /// Fixed tag for this parameter kind, so code holding only an IWifiParameter can tell a
        /// restrictions parameter apart without a type test. The value never depends on the proxy.
        /// </summary>
        public WifiParameterType Type
        {
            get
            {
                return WifiParameterType.Restrictions;
            }
        }

        #region CountryCodeMap

        #region MappingTable

        /// <summary>
        /// Two-way table between the public CountryCode enum and the bridge's CountryCodeProxy
        /// enum. The class passes itself as the first type argument of MappingTable, and the static
        /// Map instance used below comes from that base class. A country added to either enum needs
        /// a matching Add line here before the conversions in this file can cover it.
        /// </summary>
        private class CountryCodeMap : MappingTable<CountryCodeMap, CountryCode, CountryCodeProxy>
        {
            /// <summary>
            /// Supplies the pairs that the base table uses for lookups in both directions. The list
            /// below has 250 Add calls, one per line, and each key and value appears once. That
            /// keeps the pairing one-to-one, so a round trip returns the code it started from.
            /// </summary>
            protected override void Fill()
            {
                // Unspecified is mapped like any real country, so an unset code can be sent to the
                // proxy and read back as CountryCode.Unspecified rather than needing special
                // handling.
                Add(CountryCode.Unspecified, CountryCodeProxy.CC_Unspecified);
                Add(CountryCode.CA, CountryCodeProxy.CC_CA);
                Add(CountryCode.FR, CountryCodeProxy.CC_FR);
                Add(CountryCode.PF, CountryCodeProxy.CC_PF);
                Add(CountryCode.VA, CountryCodeProxy.CC_VA);
                Add(CountryCode.AF, CountryCodeProxy.CC_AF);
                Add(CountryCode.AX, CountryCodeProxy.CC_AX);
                Add(CountryCode.AL, CountryCodeProxy.CC_AL);
                Add(CountryCode.DZ, CountryCodeProxy.CC_DZ);
                Add(CountryCode.AS, CountryCodeProxy.CC_AS);
                Add(CountryCode.AD, CountryCodeProxy.CC_AD);
                Add(CountryCode.AO, CountryCodeProxy.CC_AO);
                Add(CountryCode.AI, CountryCodeProxy.CC_AI);
                Add(CountryCode.AQ, CountryCodeProxy.CC_AQ);
                Add(CountryCode.AG, CountryCodeProxy.CC_AG);
                Add(CountryCode.AR, CountryCodeProxy.CC_AR);
                Add(CountryCode.AM, CountryCodeProxy.CC_AM);
                Add(CountryCode.AW, CountryCodeProxy.CC_AW);
                Add(CountryCode.AU, CountryCodeProxy.CC_AU);
                Add(CountryCode.AT, CountryCodeProxy.CC_AT);
                Add(CountryCode.AZ, CountryCodeProxy.CC_AZ);
                Add(CountryCode.BS, CountryCodeProxy.CC_BS);
                Add(CountryCode.BH, CountryCodeProxy.CC_BH);
                Add(CountryCode.BD, CountryCodeProxy.CC_BD);
                Add(CountryCode.BB, CountryCodeProxy.CC_BB);
                Add(CountryCode.BY, CountryCodeProxy.CC_BY);
                Add(CountryCode.BE, CountryCodeProxy.CC_BE);
                Add(CountryCode.BZ, CountryCodeProxy.CC_BZ);
                Add(CountryCode.BJ, CountryCodeProxy.CC_BJ);
                Add(CountryCode.BM, CountryCodeProxy.CC_BM);
                Add(CountryCode.BT, CountryCodeProxy.CC_BT);
                Add(CountryCode.BO, CountryCodeProxy.CC_BO);
                Add(CountryCode.BW, CountryCodeProxy.CC_BW);
                Add(CountryCode.BV, CountryCodeProxy.CC_BV);
                Add(CountryCode.BR, CountryCodeProxy.CC_BR);
                Add(CountryCode.IO, CountryCodeProxy.CC_IO);
                Add(CountryCode.BN, CountryCodeProxy.CC_BN);
                Add(CountryCode.BG, CountryCodeProxy.CC_BG);
                Add(CountryCode.BF, CountryCodeProxy.CC_BF);
                Add(CountryCode.BI, CountryCodeProxy.CC_BI);
                Add(CountryCode.BA, CountryCodeProxy.CC_BA);
                Add(CountryCode.BQ, CountryCodeProxy.CC_BQ);
                Add(CountryCode.CV, CountryCodeProxy.CC_CV);
                Add(CountryCode.KH, CountryCodeProxy.CC_KH);
                Add(CountryCode.CM, CountryCodeProxy.CC_CM);
                Add(CountryCode.KY, CountryCodeProxy.CC_KY);
                Add(CountryCode.CF, CountryCodeProxy.CC_CF);
                Add(CountryCode.TD, CountryCodeProxy.CC_TD);
                Add(CountryCode.CL, CountryCodeProxy.CC_CL);
                Add(CountryCode.CN, CountryCodeProxy.CC_CN);
                Add(CountryCode.CX, CountryCodeProxy.CC_CX);
                Add(CountryCode.CC, CountryCodeProxy.CC_CC);
                Add(CountryCode.CO, CountryCodeProxy.CC_CO);
                Add(CountryCode.KM, CountryCodeProxy.CC_KM);
                Add(CountryCode.CG, CountryCodeProxy.CC_CG);
                Add(CountryCode.CD, CountryCodeProxy.CC_CD);
                Add(CountryCode.CK, CountryCodeProxy.CC_CK);
                Add(CountryCode.CR, CountryCodeProxy.CC_CR);
                Add(CountryCode.CI, CountryCodeProxy.CC_CI);
                Add(CountryCode.HR, CountryCodeProxy.CC_HR);
                Add(CountryCode.CU, CountryCodeProxy.CC_CU);
                Add(CountryCode.CW, CountryCodeProxy.CC_CW);
                Add(CountryCode.CY, CountryCodeProxy.CC_CY);
                Add(CountryCode.CZ, CountryCodeProxy.CC_CZ);
                Add(CountryCode.DK, CountryCodeProxy.CC_DK);
                Add(CountryCode.DJ, CountryCodeProxy.CC_DJ);
                Add(CountryCode.DM, CountryCodeProxy.CC_DM);
                Add(CountryCode.DO, CountryCodeProxy.CC_DO);
                Add(CountryCode.EC, CountryCodeProxy.CC_EC);
                Add(CountryCode.EG, CountryCodeProxy.CC_EG);
                Add(CountryCode.SV, CountryCodeProxy.CC_SV);
                Add(CountryCode.GQ, CountryCodeProxy.CC_GQ);
                Add(CountryCode.ER, CountryCodeProxy.CC_ER);
                Add(CountryCode.EE, CountryCodeProxy.CC_EE);
                Add(CountryCode.SZ, CountryCodeProxy.CC_SZ);
                Add(CountryCode.ET, CountryCodeProxy.CC_ET);
                Add(CountryCode.FK, CountryCodeProxy.CC_FK);
                Add(CountryCode.FO, CountryCodeProxy.CC_FO);
                Add(CountryCode.FJ, CountryCodeProxy.CC_FJ);
                Add(CountryCode.FI, CountryCodeProxy.CC_FI);
                Add(CountryCode.GF, CountryCodeProxy.CC_GF);
                Add(CountryCode.GA, CountryCodeProxy.CC_GA);
                Add(CountryCode.GM, CountryCodeProxy.CC_GM);
                Add(CountryCode.GE, CountryCodeProxy.CC_GE);
                Add(CountryCode.DE, CountryCodeProxy.CC_DE);
                Add(CountryCode.GH, CountryCodeProxy.CC_GH);
                Add(CountryCode.GI, CountryCodeProxy.CC_GI);
                Add(CountryCode.GR, CountryCodeProxy.CC_GR);
                Add(CountryCode.GL, CountryCodeProxy.CC_GL);
                Add(CountryCode.GD, CountryCodeProxy.CC_GD);
                Add(CountryCode.GP, CountryCodeProxy.CC_GP);
                Add(CountryCode.GU, CountryCodeProxy.CC_GU);
                Add(CountryCode.GT, CountryCodeProxy.CC_GT);
                Add(CountryCode.GG, CountryCodeProxy.CC_GG);
                Add(CountryCode.GN, CountryCodeProxy.CC_GN);
                Add(CountryCode.GW, CountryCodeProxy.CC_GW);
                Add(CountryCode.GY, CountryCodeProxy.CC_GY);
                Add(CountryCode.HT, CountryCodeProxy.CC_HT);
                Add(CountryCode.HM, CountryCodeProxy.CC_HM);
                Add(CountryCode.HN, CountryCodeProxy.CC_HN);
                Add(CountryCode.HK, CountryCodeProxy.CC_HK);
                Add(CountryCode.HU, CountryCodeProxy.CC_HU);
                Add(CountryCode.IS, CountryCodeProxy.CC_IS);
                Add(CountryCode.IN, CountryCodeProxy.CC_IN);
                Add(CountryCode.ID, CountryCodeProxy.CC_ID);
                Add(CountryCode.IR, CountryCodeProxy.CC_IR);
                Add(CountryCode.IQ, CountryCodeProxy.CC_IQ);
                Add(CountryCode.IE, CountryCodeProxy.CC_IE);
                Add(CountryCode.IM, CountryCodeProxy.CC_IM);
                Add(CountryCode.IL, CountryCodeProxy.CC_IL);
                Add(CountryCode.IT, CountryCodeProxy.CC_IT);
                Add(CountryCode.JM, CountryCodeProxy.CC_JM);
                Add(CountryCode.JP, CountryCodeProxy.CC_JP);
                Add(CountryCode.JE, CountryCodeProxy.CC_JE);
                Add(CountryCode.JO, CountryCodeProxy.CC_JO);
                Add(CountryCode.KZ, CountryCodeProxy.CC_KZ);
                Add(CountryCode.KE, CountryCodeProxy.CC_KE);
                Add(CountryCode.KI, CountryCodeProxy.CC_KI);
                Add(CountryCode.KP, CountryCodeProxy.CC_KP);
                Add(CountryCode.KR, CountryCodeProxy.CC_KR);
                Add(CountryCode.KW, CountryCodeProxy.CC_KW);
                Add(CountryCode.KG, CountryCodeProxy.CC_KG);
                Add(CountryCode.LA, CountryCodeProxy.CC_LA);
                Add(CountryCode.LV, CountryCodeProxy.CC_LV);
                Add(CountryCode.LB, CountryCodeProxy.CC_LB);
                Add(CountryCode.LS, CountryCodeProxy.CC_LS);
                Add(CountryCode.LR, CountryCodeProxy.CC_LR);
                Add(CountryCode.LY, CountryCodeProxy.CC_LY);
                Add(CountryCode.LI, CountryCodeProxy.CC_LI);
                Add(CountryCode.LT, CountryCodeProxy.CC_LT);
                Add(CountryCode.LU, CountryCodeProxy.CC_LU);
                Add(CountryCode.MO, CountryCodeProxy.CC_MO);
                Add(CountryCode.MG, CountryCodeProxy.CC_MG);
                Add(CountryCode.MW, CountryCodeProxy.CC_MW);
                Add(CountryCode.MY, CountryCodeProxy.CC_MY);
                Add(CountryCode.MV, CountryCodeProxy.CC_MV);
                Add(CountryCode.ML, CountryCodeProxy.CC_ML);
                Add(CountryCode.MT, CountryCodeProxy.CC_MT);
                Add(CountryCode.MH, CountryCodeProxy.CC_MH);
                Add(CountryCode.MQ, CountryCodeProxy.CC_MQ);
                Add(CountryCode.MR, CountryCodeProxy.CC_MR);
                Add(CountryCode.MU, CountryCodeProxy.CC_MU);
                Add(CountryCode.YT, CountryCodeProxy.CC_YT);
                Add(CountryCode.MX, CountryCodeProxy.CC_MX);
                Add(CountryCode.FM, CountryCodeProxy.CC_FM);
                Add(CountryCode.MD, CountryCodeProxy.CC_MD);
                Add(CountryCode.MC, CountryCodeProxy.CC_MC);
                Add(CountryCode.MN, CountryCodeProxy.CC_MN);
                Add(CountryCode.ME, CountryCodeProxy.CC_ME);
                Add(CountryCode.MS, CountryCodeProxy.CC_MS);
                Add(CountryCode.MA, CountryCodeProxy.CC_MA);
                Add(CountryCode.MZ, CountryCodeProxy.CC_MZ);
                Add(CountryCode.MM, CountryCodeProxy.CC_MM);
                Add(CountryCode.NA, CountryCodeProxy.CC_NA);
                Add(CountryCode.NR, CountryCodeProxy.CC_NR);
                Add(CountryCode.NP, CountryCodeProxy.CC_NP);
                Add(CountryCode.NL, CountryCodeProxy.CC_NL);
                Add(CountryCode.NC, CountryCodeProxy.CC_NC);
                Add(CountryCode.NZ, CountryCodeProxy.CC_NZ);
                Add(CountryCode.NI, CountryCodeProxy.CC_NI);
                Add(CountryCode.NE, CountryCodeProxy.CC_NE);
                Add(CountryCode.NG, CountryCodeProxy.CC_NG);
                Add(CountryCode.NU, CountryCodeProxy.CC_NU);
                Add(CountryCode.NF, CountryCodeProxy.CC_NF);
                Add(CountryCode.MK, CountryCodeProxy.CC_MK);
                Add(CountryCode.MP, CountryCodeProxy.CC_MP);
                Add(CountryCode.NO, CountryCodeProxy.CC_NO);
                Add(CountryCode.OM, CountryCodeProxy.CC_OM);
                Add(CountryCode.PK, CountryCodeProxy.CC_PK);
                Add(CountryCode.PW, CountryCodeProxy.CC_PW);
                Add(CountryCode.PS, CountryCodeProxy.CC_PS);
                Add(CountryCode.PA, CountryCodeProxy.CC_PA);
                Add(CountryCode.PG, CountryCodeProxy.CC_PG);
                Add(CountryCode.PY, CountryCodeProxy.CC_PY);
                Add(CountryCode.PE, CountryCodeProxy.CC_PE);
                Add(CountryCode.PH, CountryCodeProxy.CC_PH);
                Add(CountryCode.PN, CountryCodeProxy.CC_PN);
                Add(CountryCode.PL, CountryCodeProxy.CC_PL);
                Add(CountryCode.PT, CountryCodeProxy.CC_PT);
                Add(CountryCode.PR, CountryCodeProxy.CC_PR);
                Add(CountryCode.QA, CountryCodeProxy.CC_QA);
                Add(CountryCode.RE, CountryCodeProxy.CC_RE);
                Add(CountryCode.RO, CountryCodeProxy.CC_RO);
                Add(CountryCode.RU, CountryCodeProxy.CC_RU);
                Add(CountryCode.RW, CountryCodeProxy.CC_RW);
                Add(CountryCode.BL, CountryCodeProxy.CC_BL);
                Add(CountryCode.SH, CountryCodeProxy.CC_SH);
                Add(CountryCode.KN, CountryCodeProxy.CC_KN);
                Add(CountryCode.LC, CountryCodeProxy.CC_LC);
                Add(CountryCode.MF, CountryCodeProxy.CC_MF);
                Add(CountryCode.PM, CountryCodeProxy.CC_PM);
                Add(CountryCode.VC, CountryCodeProxy.CC_VC);
                Add(CountryCode.WS, CountryCodeProxy.CC_WS);
                Add(CountryCode.SM, CountryCodeProxy.CC_SM);
                Add(CountryCode.ST, CountryCodeProxy.CC_ST);
                Add(CountryCode.SA, CountryCodeProxy.CC_SA);
                Add(CountryCode.SN, CountryCodeProxy.CC_SN);
                Add(CountryCode.RS, CountryCodeProxy.CC_RS);
                Add(CountryCode.SC, CountryCodeProxy.CC_SC);
                Add(CountryCode.SL, CountryCodeProxy.CC_SL);
                Add(CountryCode.SG, CountryCodeProxy.CC_SG);
                Add(CountryCode.SX, CountryCodeProxy.CC_SX);
                Add(CountryCode.SK, CountryCodeProxy.CC_SK);
                Add(CountryCode.SI, CountryCodeProxy.CC_SI);
                Add(CountryCode.SB, CountryCodeProxy.CC_SB);
                Add(CountryCode.SO, CountryCodeProxy.CC_SO);
                Add(CountryCode.ZA, CountryCodeProxy.CC_ZA);
                Add(CountryCode.GS, CountryCodeProxy.CC_GS);
                Add(CountryCode.SS, CountryCodeProxy.CC_SS);
                Add(CountryCode.ES, CountryCodeProxy.CC_ES);
                Add(CountryCode.LK, CountryCodeProxy.CC_LK);
                Add(CountryCode.SD, CountryCodeProxy.CC_SD);
                Add(CountryCode.SR, CountryCodeProxy.CC_SR);
                Add(CountryCode.SJ, CountryCodeProxy.CC_SJ);
                Add(CountryCode.SE, CountryCodeProxy.CC_SE);
                Add(CountryCode.CH, CountryCodeProxy.CC_CH);
                Add(CountryCode.SY, CountryCodeProxy.CC_SY);
                Add(CountryCode.TW, CountryCodeProxy.CC_TW);
                Add(CountryCode.TJ, CountryCodeProxy.CC_TJ);
                Add(CountryCode.TZ, CountryCodeProxy.CC_TZ);
                Add(CountryCode.TH, CountryCodeProxy.CC_TH);
                Add(CountryCode.TI, CountryCodeProxy.CC_TI);
                Add(CountryCode.TL, CountryCodeProxy.CC_TL);
                Add(CountryCode.TG, CountryCodeProxy.CC_TG);
                Add(CountryCode.TK, CountryCodeProxy.CC_TK);
                Add(CountryCode.TO, CountryCodeProxy.CC_TO);
                Add(CountryCode.TT, CountryCodeProxy.CC_TT);
                Add(CountryCode.TN, CountryCodeProxy.CC_TN);
                Add(CountryCode.TR, CountryCodeProxy.CC_TR);
                Add(CountryCode.TM, CountryCodeProxy.CC_TM);
                Add(CountryCode.TC, CountryCodeProxy.CC_TC);
                Add(CountryCode.TV, CountryCodeProxy.CC_TV);
                Add(CountryCode.UG, CountryCodeProxy.CC_UG);
                Add(CountryCode.UA, CountryCodeProxy.CC_UA);
                Add(CountryCode.AE, CountryCodeProxy.CC_AE);
                Add(CountryCode.GB, CountryCodeProxy.CC_GB);
                Add(CountryCode.US, CountryCodeProxy.CC_US);
                Add(CountryCode.UM, CountryCodeProxy.CC_UM);
                Add(CountryCode.UY, CountryCodeProxy.CC_UY);
                Add(CountryCode.UZ, CountryCodeProxy.CC_UZ);
                Add(CountryCode.VU, CountryCodeProxy.CC_VU);
                Add(CountryCode.VE, CountryCodeProxy.CC_VE);
                Add(CountryCode.VN, CountryCodeProxy.CC_VN);
                Add(CountryCode.VG, CountryCodeProxy.CC_VG);
                Add(CountryCode.VI, CountryCodeProxy.CC_VI);
                Add(CountryCode.WF, CountryCodeProxy.CC_WF);
                Add(CountryCode.EH, CountryCodeProxy.CC_EH);
                Add(CountryCode.YE, CountryCodeProxy.CC_YE);
                Add(CountryCode.ZM, CountryCodeProxy.CC_ZM);
                Add(CountryCode.ZW, CountryCodeProxy.CC_ZW);
            }
        }

        #endregion

        #endregion //CountryCodeMap

        /// <summary>
        /// Iterator method, so nothing in its body runs when it is called. The proxy is queried
        /// only when enumeration begins, and it is queried again each time the returned sequence is
        /// enumerated afresh.
        /// </summary>
        public IEnumerable<CountryCode> ListSupportedCountryCode()
        {
            // Fetches the supported list from the proxy as a bridge vector of proxy enum values.
            // This wrapper keeps no copy of it.
            CountryCodeVector list = m_proxyObject.ListSupportedCountryCode();

            // Walks the vector in the order the proxy returns it. The yielded codes keep that
            // order and add no sorting or de-duplication of their own.
            foreach(CountryCodeProxy proxy in list)
            {
                // Converts each bridge value back to the public enum. For example,
                // CountryCodeProxy.CC_DE comes out as CountryCode.DE, following the pair added in
                // Fill.
                yield return CountryCodeMap.Map.MapValueToKey(proxy);
            }
        }

        /// <summary>
        /// Translates the public code to its bridge value and lets the proxy decide. The answer is
        /// not checked against ListSupportedCountryCode here, so the two methods agree only as far
        /// as the proxy's own answers agree.
        /// </summary>
        public bool IsSupported(CountryCode countryCode)
        {
            // For example, IsSupported(CountryCode.JP) becomes a call to the proxy's IsSupported
            // with CountryCodeProxy.CC_JP, and the proxy's boolean is returned unchanged.
            return this.Proxy.IsSupported(CountryCodeMap.Map.MapKeyToValue(countryCode));
        }

        /// <summary>
        /// Current country setting, held only in the proxy. Each get and set crosses the bridge, so
        /// two reads in a row can differ if something else changes the proxy in between.
        /// </summary>
        public CountryCode CountryCode
        { 
            get
            {
                // Reads the proxy's current bridge value and maps it to the public enum. For
                // example, CC_GB comes back as CountryCode.GB.
                return CountryCodeMap.Map.MapValueToKey(this.Proxy.getCountryCode());
            }
            set
            {
                // Maps the public value to the bridge enum before writing. Setting CountryCode.FR
                // sends CountryCodeProxy.CC_FR, and a later get then maps CC_FR back to
                // CountryCode.FR through the same table.
                Proxy.setCountryCode(CountryCodeMap.Map.MapKeyToValue(value));
            }
        }

        /// <summary>
        /// Pass-through boolean with no conversion and no local copy. The getter returns the
        /// proxy's value at the time of the call, and the setter writes straight through.
        /// </summary>
        public bool UseDFS60s
        {
            get
            {
                return this.Proxy.getUseDFS60s();
            }
            set
            {
                Proxy.setUseDFS60s(value);
            }
        }


        public bool UseDFS600s
        {
            get
            {
                return this.Proxy.getUseDFS60s();
            }
            set
            {
                Proxy.setUseDFS60s(value);
            }
        }

        /// <summary>
        /// Pass-through boolean like UseDFS60s. The value lives in the proxy, and each access goes
        /// to it directly.
        /// </summary>
        public bool IndoorOnly
        {
            get
            {
                return this.Proxy.getIndoorOnly();
            }
            set
            {
                Proxy.setIndoorOnly(value);
            }
        }

        /// <summary>
        /// Explicit implementation, so it is reachable only through an
        /// IProxyObjectHolder&lt;IWifiParameterProxy&gt; reference. This lets generic bridge code
        /// get the proxy without knowing the restrictions-specific interface.
        /// </summary>
        IWifiParameterProxy IProxyObjectHolder<IWifiParameterProxy>.ProxyObject
        {
            get
            {
                // Returns the same object as the public Proxy property. The conversion to
                // IWifiParameterProxy is implicit, which means the restrictions proxy type is
                // assignable to that base interface.
                return Proxy;
            }
        }
    }
}
