/*
 * Builds the data for the main web manager form's grids and handles the stop button of its
 * services grid. bindCulture returns a fixed two-column table of country names and culture codes.
 * getShares reads every share link joined with its file or folder, reshapes each into the
 * seven-column schema that GridTable creates, binds it to gdShare, and enables the share buttons
 * only when rows exist. gvWeb_CustomRowCellEdit gives the Start, Stopped and Restart columns
 * picture editors with click handlers. btnStop_Click uses the form's ServerManager field to stop
 * the application pool (row 0) or the website (row 1) and show the result in that row. Exceptions
 * are logged, or ignored in the cell-edit handler, rather than passed to callers.
 */
namespace WebManager
{
    public partial class frmWebManager:DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Bind Culture table
        /// </summary>
        /// <returns>Culture DataTable</returns>
        public System.Data.DataTable bindCulture()
        {
            // If building the table throws, the error is logged and null is returned instead of a
            // table, so callers need a null check.
            try
            {
                System.Data.DataRow drCulture;
                // A new table is built on every call, so each caller gets its own copy to bind or
                // filter.
                System.Data.DataTable dtCulture = new System.Data.DataTable();
                System.Data.DataColumn[] dc = new System.Data.DataColumn[3];
                dc[0] = new System.Data.DataColumn("COUNTRY",System.Type.GetType("System.String"));
                dc[1] = new System.Data.DataColumn("CODE",System.Type.GetType("System.String"));
                // COUNTRY is the display text and CODE is a culture name in language-REGION form;
                // both are strings.
                dtCulture.Columns.AddRange(dc);

                // Rows are added in alphabetical order of COUNTRY, and a bound control shows them
                // in that order unless it sorts them itself.
                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Albania";
                drCulture["CODE"] = "sq-AL";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Algeria";
                drCulture["CODE"] = "ar-DZ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Argentina";
                drCulture["CODE"] = "es-AR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Armenia";
                drCulture["CODE"] = "hy-AM";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Australia";
                drCulture["CODE"] = "en-AU";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Austria";
                drCulture["CODE"] = "de-AT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Bahrain";
                drCulture["CODE"] = "ar-BH";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                // COUNTRY also holds language or regional names such as Basque, Catalan and
                // Galician, each paired with a Spain code, so the column is not strictly a list of
                // countries.
                drCulture["COUNTRY"] = "Basque";
                drCulture["CODE"] = "eu-ES";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Belarus";
                drCulture["CODE"] = "be-BY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Belgium";
                drCulture["CODE"] = "nl-BE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Belize";
                drCulture["CODE"] = "en-BZ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Bolivia";
                drCulture["CODE"] = "es-BO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Brazil";
                drCulture["CODE"] = "pt-BR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Brunei";
                drCulture["CODE"] = "ms-BN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Bulgaria";
                drCulture["CODE"] = "bg-BG";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                // Canada is offered only with fr-CA, and Belgium above only with nl-BE; no other
                // code is listed for either country.
                drCulture["COUNTRY"] = "Canada";
                drCulture["CODE"] = "fr-CA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Caribbean";
                drCulture["CODE"] = "en-CB";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Catalan";
                drCulture["CODE"] = "ca-ES";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Chile";
                drCulture["CODE"] = "es-CL";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "China";
                drCulture["CODE"] = "zh-CN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Colombia";
                drCulture["CODE"] = "es-CO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Costa Rica";
                drCulture["CODE"] = "es-CR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Croatia";
                drCulture["CODE"] = "hr-HR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Czech Republic";
                drCulture["CODE"] = "cs-CZ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Denmark";
                drCulture["CODE"] = "da-DK";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Dominican Republic";
                drCulture["CODE"] = "es-DO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Ecuador";
                drCulture["CODE"] = "es-EC";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Egypt";
                drCulture["CODE"] = "ar-EG";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "El Salvador";
                drCulture["CODE"] = "es-SV";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Estonia";
                drCulture["CODE"] = "et-EE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Faroe Islands";
                drCulture["CODE"] = "fo-FO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Finland";
                drCulture["CODE"] = "fi-FI";
                dtCulture.Rows.Add(drCulture);

                // Finland appears twice, with fi-FI and sv-FI, so COUNTRY is not unique; a lookup
                // or selection should key on CODE.
                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Finland";
                drCulture["CODE"] = "sv-FI";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Former Yugoslav Republic of Macedonia";
                drCulture["CODE"] = "mk-MK";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "France";
                drCulture["CODE"] = "fr-FR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Galician";
                drCulture["CODE"] = "gl-ES";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Georgia";
                drCulture["CODE"] = "ka-GE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Germany";
                drCulture["CODE"] = "de-DE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Greece";
                drCulture["CODE"] = "el-GR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Guatemala";
                drCulture["CODE"] = "es-GT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Honduras";
                drCulture["CODE"] = "es-HN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Hong Kong SAR";
                drCulture["CODE"] = "zh-HK";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Hungary";
                drCulture["CODE"] = "hu-HU";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Iceland";
                drCulture["CODE"] = "is-IS";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "India";
                drCulture["CODE"] = "hi-IN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Indonesia";
                drCulture["CODE"] = "id-ID";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Iran";
                drCulture["CODE"] = "fa-IR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Iraq";
                drCulture["CODE"] = "ar-IQ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Ireland";
                drCulture["CODE"] = "en-IE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Israel";
                drCulture["CODE"] = "he-IL";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Italy";
                drCulture["CODE"] = "it-IT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Jamaica";
                drCulture["CODE"] = "en-JM";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Japan";
                drCulture["CODE"] = "ja-JP";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Jordan";
                drCulture["CODE"] = "ar-JO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Kazakhstan";
                drCulture["CODE"] = "kk-KZ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Kenya";
                drCulture["CODE"] = "sw-KE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Korea";
                drCulture["CODE"] = "ko-KR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Kuwait";
                drCulture["CODE"] = "ar-KW";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Kyrgyzstan";
                drCulture["CODE"] = "ky-KG";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Latvia";
                drCulture["CODE"] = "lv-LV";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Lebanon";
                drCulture["CODE"] = "ar-LB";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Libya";
                drCulture["CODE"] = "ar-LY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Liechtenstein";
                drCulture["CODE"] = "de-LI";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Lithuania";
                drCulture["CODE"] = "lt-LT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Luxembourg";
                drCulture["CODE"] = "fr-LU";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                // Some names are written without spaces, such as MacaoSAR here and PuertoRico
                // below, unlike Hong Kong SAR; matching on COUNTRY text must use them exactly as
                // stored.
                drCulture["COUNTRY"] = "MacaoSAR";
                drCulture["CODE"] = "zh-MO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Malaysia";
                drCulture["CODE"] = "ms-MY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                // Not every code has a two-letter language part: this one uses three letters, and
                // the Uzbekistan code below has three parts. Code that splits or parses CODE
                // should not assume a fixed length or exactly two parts.
                drCulture["COUNTRY"] = "Maldives";
                drCulture["CODE"] = "div-MV";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Mexico";
                drCulture["CODE"] = "es-MX";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Monaco";
                drCulture["CODE"] = "fr-MC";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Mongolia";
                drCulture["CODE"] = "mn-MN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Morocco";
                drCulture["CODE"] = "ar-MA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "New Zealand";
                drCulture["CODE"] = "en-NZ";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Nicaragua";
                drCulture["CODE"] = "es-NI";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Norway";
                drCulture["CODE"] = "nn-NO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Oman";
                drCulture["CODE"] = "ar-OM";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Pakistan";
                drCulture["CODE"] = "ur-PK";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Panama";
                drCulture["CODE"] = "es-PA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Paraguay";
                drCulture["CODE"] = "es-PY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Peru";
                drCulture["CODE"] = "es-PE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Philippines";
                drCulture["CODE"] = "en-PH";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Poland";
                drCulture["CODE"] = "pl-PL";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Portugal";
                drCulture["CODE"] = "pt-PT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "PuertoRico";
                drCulture["CODE"] = "es-PR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Qatar";
                drCulture["CODE"] = "ar-QA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Romania";
                drCulture["CODE"] = "ro-RO";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Russia";
                drCulture["CODE"] = "ru-RU";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Saudi Arabia";
                drCulture["CODE"] = "ar-SA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Singapore";
                drCulture["CODE"] = "zh-SG";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Slovakia";
                drCulture["CODE"] = "sk-SK";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Slovenia";
                drCulture["CODE"] = "sl-SI";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "South Africa";
                drCulture["CODE"] = "af-ZA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Spain";
                drCulture["CODE"] = "es-ES";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Sweden";
                drCulture["CODE"] = "sv-SE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Switzerland";
                drCulture["CODE"] = "de-CH";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Syria";
                drCulture["CODE"] = "ar-SY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Taiwan";
                drCulture["CODE"] = "zh-TW";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Thailand";
                drCulture["CODE"] = "th-TH";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "The Netherlands";
                drCulture["CODE"] = "nl-NL";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Trinidad and Tobago";
                drCulture["CODE"] = "en-TT";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Tunisia";
                drCulture["CODE"] = "ar-TN";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Turkey";
                drCulture["CODE"] = "tr-TR";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Ukraine";
                drCulture["CODE"] = "uk-UA";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "United Arab Emirates";
                drCulture["CODE"] = "ar-AE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "United Kingdom";
                drCulture["CODE"] = "en-GB";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "United States";
                drCulture["CODE"] = "en-US";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Uruguay";
                drCulture["CODE"] = "es-UY";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Uzbekistan";
                drCulture["CODE"] = "uz-UZ-Latn";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Venezuela";
                drCulture["CODE"] = "es-VE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Yemen";
                drCulture["CODE"] = "ar-YE";
                dtCulture.Rows.Add(drCulture);

                drCulture = dtCulture.NewRow();
                drCulture["COUNTRY"] = "Zimbabwe";
                drCulture["CODE"] = "en-ZW";
                dtCulture.Rows.Add(drCulture);

                // The table is returned as built, with no primary key and no sort applied.
                return dtCulture;
            }
            catch (System.Exception ex)
            {
                Program.WriteLog(ex.ToString());
                return null;
            }
        }
        /// <summary>
        /// Get Share details retrieved from database and list it in datagrid
        /// </summary>
        public void getShares()
        {
            // Any failure, such as a database error or a size that cannot be parsed, jumps to the
            // catch below: nothing is bound and the share buttons keep their previous state.
            try
            {
                // drShares is reused for each new row; strSize holds the formatted size between
                // steps.
                System.Data.DataRow drShares = null;
                string strSize = null;
                // Empty table with the grid schema. The loop below fills it by column index, so
                // indexes 0 to 6 here must match the column order GridTable defines.
                System.Data.DataTable dtShares = GridTable();
                // Each share row is left-joined on FFID to both CONTAINER (FILEID) and
                // FOLDERSTRUCTURE (FOLDERID), so a share keeps its row even when neither matches;
                // the columns of the side that does not match are null. TOOLTIP is the result of
                // the database function dbo.NAMEPATH applied to FFID.
                System.Data.DataSet dsShares = Program.objDB.cmdDataset("SELECT S.*,C.FILENAME,C.FILESIZE,C.FILEDESC,F.FOLDERDESC,F.FOLDERNAME,dbo.NAMEPATH(S.FFID,'X') TOOLTIP FROM SHARELINK S " +
                "LEFT OUTER JOIN CONTAINER C ON S.FFID = C.FILEID LEFT OUTER JOIN FOLDERSTRUCTURE F ON F.FOLDERID=S.FFID");
                // Visits every returned share. With none, the grid is bound to an empty table and
                // the buttons are disabled below.
                for (int counter = 0; counter <= dsShares.Tables[0].Rows.Count - 1; counter++)
                {
                    drShares = dtShares.NewRow();
                    drShares[0] = dsShares.Tables[0].Rows[counter]["FFID"];
                    // An FFID starting with FL selects the file columns; any other FFID, including
                    // an empty one, is treated as a folder.
                    if (dsShares.Tables[0].Rows[counter]["FFID"].ToString().StartsWith("FL"))
                    {
                        drShares[1] = dsShares.Tables[0].Rows[counter]["FILENAME"];
                        strSize = dsShares.Tables[0].Rows[counter]["FILESIZE"].ToString();
                        strSize = System.Convert.ToInt32(System.Convert.ToDouble(strSize) / 1024).ToString() + " KB";
                        // Sizes of 512 bytes or less round to 0, and this branch shows them as 1
                        // KB instead of 0 KB.
                        if (strSize == "0 KB")
                        {
                            drShares[3] = "1 KB";
                        }
                        else
                        {
                            drShares[3] = strSize;
                        }
                        drShares[2] = dsShares.Tables[0].Rows[counter]["FILEDESC"];
                    }
                    else
                    {
                        // Folders fill the same FFNAME and DESC columns from FOLDERNAME and
                        // FOLDERDESC, so files and folders share one name column and one
                        // description column.
                        drShares[1] = dsShares.Tables[0].Rows[counter]["FOLDERNAME"];
                        // Folders have no size; an empty string leaves the SIZE cell blank.
                        drShares[3] = "";
                        drShares[2] = dsShares.Tables[0].Rows[counter]["FOLDERDESC"];
                    }
                    // TOKENID goes into a column that is hidden below but stays in the data
                    // source.
                    drShares[4] = dsShares.Tables[0].Rows[counter]["TOKENID"];
                    // SETPWD is cast straight to bool, so the database value must not be null.
                    // ICON gets image index 15 for a password-protected link and 14 otherwise, and
                    // the image is looked up in imgIIService through cmbIcon.
                    if ((bool)dsShares.Tables[0].Rows[counter]["SETPWD"])
                    {
                        drShares[5] = 15;
                    }
                    else
                    {
                        drShares[5] = 14;
                    }
                    // TOOLTIP is the only text column left visible, so it carries the location
                    // shown for each share.
                    drShares[6] = dsShares.Tables[0].Rows[counter]["TOOLTIP"];
                    dtShares.Rows.Add(drShares);
                }
                // The column lookups by field name below rely on the columns of this bound table.
                gdShare.DataSource = dtShares;
                gdShare.RepositoryItems.Add(cmbIcon);
                // cmbIcon turns the integer stored in ICON into an image from imgIIService, so the
                // 14 and 15 written above appear as icons.
                cmbIcon.SmallImages = imgIIService;
                // AllowEdit is switched on while the editor is assigned and switched off right
                // after, so the icon column ends up read-only.
                gvShare.Columns["ICON"].OptionsColumn.AllowEdit = true;
                gvShare.Columns["ICON"].ColumnEdit = cmbIcon;
                gvShare.Columns["ICON"].OptionsColumn.AllowEdit = false;
                // A VisibleIndex of -1 hides a column without removing it from the data source, so
                // FFID, TOKENID, FFNAME, DESC and SIZE can still be read from the focused row.
                gvShare.Columns["FFID"].VisibleIndex = -1;
                gvShare.Columns["TOKENID"].VisibleIndex = -1;
                // Only ICON (position 0) and TOOLTIP (position 1) stay visible.
                gvShare.Columns["TOOLTIP"].VisibleIndex = 1;
                gvShare.Columns["ICON"].VisibleIndex = 0;
                gvShare.Columns["ICON"].Width = 1;
                gvShare.Columns["FFNAME"].VisibleIndex = -1;
                gvShare.Columns["DESC"].VisibleIndex = -1;
                gvShare.Columns["SIZE"].VisibleIndex = -1;
                // ICON is given width 1, and TOOLTIP takes the grid width minus that width and 2
                // more pixels, so the two visible columns fill the grid.
                gvShare.Columns["TOOLTIP"].Width = gdShare.Width - (gvShare.Columns["ICON"].Width + 2);
                gvShare.Columns["ICON"].OptionsColumn.ShowCaption = false;
                // Captions come from the resource file; the three hidden columns get captions as
                // well, while ICON shows none.
                gvShare.Columns["FFNAME"].Caption = global::WebManager.Properties.Resources.Share_Grid_Column2;
                gvShare.Columns["DESC"].Caption = global::WebManager.Properties.Resources.Share_Grid_Column3;
                gvShare.Columns["SIZE"].Caption = global::WebManager.Properties.Resources.Share_Grid_Column4;
                gvShare.Columns["TOOLTIP"].Caption = global::WebManager.Properties.Resources.Share_Grid_Column5;
                // RowCount is read after binding, so it counts the rows just added. With rows, the
                // first one is focused and Edit, Copy and Delete are all enabled; with none, all
                // three are disabled.
                if (gvShare.RowCount > 0)
                {
                    gvShare.FocusedRowHandle = 0;
                    btnEdit.Enabled = true;
                    btnCopy.Enabled = true;
                    btnDelete.Enabled = true;
                }
                else
                {
                    btnEdit.Enabled = false;
                    btnCopy.Enabled = false;
                    btnDelete.Enabled = false;
                }
            }
            catch (System.Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
        }
        /// <summary>
        /// Create columns in gridview
        /// </summary>
        /// <returns>gridview datatable</returns>
        public System.Data.DataTable GridTable()
        {
            // The table is created before the try, so the method always returns a table, though it
            // may lack columns if adding them failed.
            System.Data.DataTable dtblService = new System.Data.DataTable();
            try
            {
                // The column order is a contract with getShares, which fills rows by index 0 to 6:
                // FFID, FFNAME, DESC, SIZE, TOKENID, ICON, TOOLTIP.
                System.Data.DataColumn[] dc = new System.Data.DataColumn[7];
                dc[0] = new System.Data.DataColumn("FFID",System.Type.GetType("System.String"));
                dc[1] = new System.Data.DataColumn("FFNAME",System.Type.GetType("System.String"));
                dc[2] = new System.Data.DataColumn("DESC",System.Type.GetType("System.String"));
                dc[3] = new System.Data.DataColumn("SIZE",System.Type.GetType("System.String"));
                dc[4] = new System.Data.DataColumn("TOKENID",System.Type.GetType("System.String"));
                // ICON is typed Object so it can hold the integer image index that getShares
                // stores there.
                dc[5] = new System.Data.DataColumn("ICON", System.Type.GetType("System.Object"));
                dc[6] = new System.Data.DataColumn("TOOLTIP", System.Type.GetType("System.String"));
                dtblService.Columns.AddRange(dc);
            }
            catch (System.Exception ex)
            {
                Program.WriteLog(ex.ToString());
            }
            return dtblService;
        }
        /// <summary>
        /// Create buttons for row and place it in corresponding column in row
        /// </summary>
        /// <param name="sender">gridview</param>
        /// <param name="e">Custom Row Cell Edit</param>
        private void gvWeb_CustomRowCellEdit(object sender, DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs e) {
            // Each time a Start, Stopped or Restart cell asks for its editor, a new picture editor
            // is created, given its own Click handler, and assigned to e.RepositoryItem, so that
            // cell uses it. The catch is empty, so errors here are neither logged nor shown.
            try
            {
                // Columns are matched by FieldName; any other column keeps its default editor.
                if (e.Column.FieldName == "Start")
                {
                    this.btnStart = new DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit();
                    e.RepositoryItem = this.btnStart;
                    // The btnStart field always points at the editor created most recently.
                    this.btnStart.Click+= new System.EventHandler(this.btnStart_Click);
                }
                else if (e.Column.FieldName == "Stopped")
                {
                    this.btnStop = new DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit();
                    e.RepositoryItem = this.btnStop;
                    // Same pattern for the Stopped column, wired to btnStop_Click below.
                    this.btnStop.Click += new System.EventHandler(this.btnStop_Click);
                }
                else if (e.Column.FieldName == "Restart")
                {
                    this.btnRestart = new DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit();
                    e.RepositoryItem = this.btnRestart;
                    // Same pattern for the Restart column, wired to bntRestart_Click.
                    this.btnRestart.Click += new System.EventHandler(this.bntRestart_Click);
                }
            }
            catch (System.Exception)
            {
            }
        }
        /// <summary>
        /// Stop service using button.
        /// </summary>
        /// <param name="sender">button</param>
        /// <param name="e">Like mouse click event</param>
        private void btnStop_Click(object sender, System.EventArgs e)
        {
            //Get Selected Row Handle
            int rowHandle = gvWeb.FocusedRowHandle;
            // The focused row decides what is stopped. A handle other than 0 or 1 matches no case,
            // so only the ServerManager is recreated and its changes are committed.
            try
            {
                //Checks if service is already stopped
                if (gvWeb.GetFocusedRowCellValue("Status").ToString() == global::WebManager.Properties.Resources.ServiceStatus_Stopped)
                {
                    // Compares the Status text with the localized resource string, so the check
                    // depends on the cell holding exactly that text; clicking a row that is
                    // already stopped does nothing.
                    return;
                }
                // mgr is a form field; the previous manager is disposed and a new one created so
                // that pools and sites are read in their current state.
                if (mgr != null) mgr.Dispose();
                mgr = new Microsoft.Web.Administration.ServerManager();
                switch (rowHandle)
                {
                    //Apppool - 1st Row . 
                    case 0:
                        // The pool name is compared without regard to case, since both sides are
                        // passed through ToUpper.
                        foreach (Microsoft.Web.Administration.ApplicationPool item in mgr.ApplicationPools)
                        {
                            if (item.Name.ToUpper() == Program.appPoolName.ToUpper())
                            {
                                // After Stop, getServiceStatus is asked for the pool's state; only
                                // an answer of STARTED, in any case, counts as still running.
                                item.Stop();
                                //Check if Service is successfully stopped
                                if (getServiceStatus(Program.appPoolName).ToUpper() == ("STARTED"))
                                {
                                    // Returning here skips both the grid update and CommitChanges.
                                    return;
                                }
                                else
                                {
                                    //If service is successfully stopped change the Status,Start Button Icons to corresponding grid Cell.
                                    gvWeb.SetRowCellValue(0, "Status", global::WebManager.Properties.Resources.ServiceStatus_Stopped);
                                    // The Status text changes, and the Start and Stopped cells of
                                    // row 0 get images 6 and 12 from imgIIService; no other row is
                                    // touched.
                                    gvWeb.SetRowCellValue(0, "Start", imgIIService.Images[6]);
                                    gvWeb.SetRowCellValue(0, "Stopped", imgIIService.Images[12]);
                                }
                                // Leaves the loop after the matching pool, so later pools are not
                                // examined.
                                break;
                            }
                        }
                        break;
                    //Website 2nd Row
                    case 1:
                        foreach (Microsoft.Web.Administration.Site item in mgr.Sites)
                        {
                            if (item.Name.ToUpper() == Program.WebSiteName.ToUpper())
                            {
                                // The same stop-and-check sequence, for the site named by
                                // Program.WebSiteName.
                                item.Stop();
                                //Check if Service is successfully stopped
                                if (getServiceStatus(Program.WebSiteName).ToUpper() == ("STARTED"))
                                {
                                    return;
                                }
                                else
                                {
                                    //If service is successfully stopped change the Status,Start Button Icons to corresponding grid Cell.
                                    gvWeb.SetRowCellValue(1, "Status", global::WebManager.Properties.Resources.ServiceStatus_Stopped);
                                    // Row 1 gets the same Status text and the same images 6 and 12
                                    // as the pool row does.
                                    gvWeb.SetRowCellValue(1, "Start", imgIIService.Images[6]);
                                    gvWeb.SetRowCellValue(1, "Stopped", imgIIService.Images[12]);
                                }
                            }
                        }
                        break;
                }
                // Reached only when no early return happened; writes pending configuration changes
                // through mgr.
                mgr.CommitChanges();
            }
            catch (System.Exception ex)
            {
                // Errors from the grid or from the server manager are only logged; the row keeps
                // its previous status.
                Program.WriteLog(ex.ToString());
            }
        }
    }
}
