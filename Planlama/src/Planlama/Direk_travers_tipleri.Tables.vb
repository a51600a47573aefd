Namespace Planlama
Partial Public Class Direk_travers_tipleri
    ''' <summary>
    ''' Every Shared field in this class is filled by the type's shared initializer, in the order
    ''' written, the first time any member of Direk_travers_tipleri is touched. Each UiStrings call
    ''' therefore runs once, and the arrays keep the text returned at that moment; nothing here
    ''' rebuilds them afterwards. If any single call throws, the whole type fails to initialize.
    ''' Every later access to any member then throws TypeInitializationException, not just access to
    ''' the field whose call failed. DefaultValue has no access modifier, so like the other unmarked
    ''' fields it is Private, and it is not ReadOnly.
    ''' </summary>
    Shared DefaultValue As Double = 0
    ''' <summary>
    ''' SectionRows is a two-dimensional array of 29 rows and one column, not a flat list. Each
    ''' value is read as SectionRows(i, 0). GetLength(0) gives the row count of 29, and Length
    ''' equals it only because there is a single column. It is Private because it has no access
    ''' modifier.
    ''' </summary>
    Shared SectionRows(,) As String = {
                  {Localization.UiStrings.axb()},
                        {Localization.UiStrings.axC()},
                        {Localization.UiStrings.axc()},
                        {Localization.UiStrings.axD()},
                        {Localization.UiStrings.axd()},
                        {Localization.UiStrings.axE()},
                       {Localization.UiStrings.axe()},
                        {Localization.UiStrings.axF()},
                        {Localization.UiStrings.axf()},
                        {Localization.UiStrings.axG()},
                        {Localization.UiStrings.axg()},
                       {Localization.UiStrings.axH()},
                      {Localization.UiStrings.axh()},
                       {Localization.UiStrings.axI()},
                      {Localization.UiStrings.axi()},
                      {Localization.UiStrings.axJ()},
                       {Localization.UiStrings.axj()},
                   {Localization.UiStrings.axK()},
                        {Localization.UiStrings.axk()},
                   {Localization.UiStrings.axL()},
                       {Localization.UiStrings.axl()},
                   {Localization.UiStrings.axM()},
                      {Localization.UiStrings.axm()},
                   {Localization.UiStrings.axN()},
                      {Localization.UiStrings.axn()},
                   {Localization.UiStrings.axO()},
                      {Localization.UiStrings.axo()},
                     {Localization.UiStrings.axP()},
                      {Localization.UiStrings.axp()}}

    ''' <summary>
    ''' AltSectionRows has the same 29-by-1 shape as SectionRows. From row 11 to row 28 it holds the
    ''' same calls in the same order, and rows 1 and 5 also match. It differs only in rows 0, 2 to
    ''' 4, and 6 to 10. If an index taken from one table is used on the other, both must keep 29
    ''' rows.
    ''' </summary>
    Shared AltSectionRows(,) As String = {
                         {Localization.UiStrings.axQ()},
                        {Localization.UiStrings.axC()},
                        {Localization.UiStrings.axq()},
                        {Localization.UiStrings.axR()},
                        {Localization.UiStrings.axr()},
                        {Localization.UiStrings.axE()},
                        {Localization.UiStrings.axS()},
                        {Localization.UiStrings.axs()},
                        {Localization.UiStrings.axT()},
                        {Localization.UiStrings.axt()},
                       {Localization.UiStrings.axU()},
                       {Localization.UiStrings.axH()},
                      {Localization.UiStrings.axh()},
                       {Localization.UiStrings.axI()},
                      {Localization.UiStrings.axi()},
                      {Localization.UiStrings.axJ()},
                       {Localization.UiStrings.axj()},
                      {Localization.UiStrings.axK()},
                       {Localization.UiStrings.axk()},
                   {Localization.UiStrings.axL()},
                       {Localization.UiStrings.axl()},
                  {Localization.UiStrings.axM()},
                    {Localization.UiStrings.axm()},
                    {Localization.UiStrings.axN()},
                  {Localization.UiStrings.axn()},
                  {Localization.UiStrings.axO()},
                    {Localization.UiStrings.axo()},
                     {Localization.UiStrings.axP()},
                     {Localization.UiStrings.axp()}}

    ''' <summary>
    ''' PropertyTable is a rectangular array of 7 rows by 18 columns, Private because it has no
    ''' modifier. A rectangular array literal must give every row the same length. Adding or
    ''' removing a value in one row therefore means doing the same in all seven, or the file does
    ''' not compile. Column 1 is axu in rows 0 to 4 and axw in rows 5 and 6.
    ''' </summary>
    Shared PropertyTable(,) As String = {
                              {Localization.UiStrings.hF(), Localization.UiStrings.axu(), Localization.UiStrings.Ln(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.axV(), Localization.UiStrings.axV()},
                              {Localization.UiStrings.axv(), Localization.UiStrings.axu(), Localization.UiStrings.Ln(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.axV(), Localization.UiStrings.axV()},
                              {Localization.UiStrings.axW(), Localization.UiStrings.axu(), Localization.UiStrings.Ln(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.axV(), Localization.UiStrings.axV()},
                              {Localization.UiStrings.hf(), Localization.UiStrings.axu(), Localization.UiStrings.Ln(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.axV(), Localization.UiStrings.axV()},
                              {Localization.UiStrings.lf(), Localization.UiStrings.axu(), Localization.UiStrings.Ln(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.LN(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.Ln(), Localization.UiStrings.axV(), Localization.UiStrings.axV(), Localization.UiStrings.axV()},
                              {Localization.UiStrings.hG(), Localization.UiStrings.axw(), Localization.UiStrings.axX(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.axX(), Localization.UiStrings.axX(), Localization.UiStrings.axX()},
                              {Localization.UiStrings.axx(), Localization.UiStrings.axw(), Localization.UiStrings.axX(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.LO(), Localization.UiStrings.axX(), Localization.UiStrings.axX(), Localization.UiStrings.axX()}
                                }

    ''' <summary>
    ''' The Public Shared arrays from here on are shared by every screen that reads them. Writing to
    ''' an element changes it for all of them, so a caller that needs to edit a list should copy it
    ''' first, for example with ToArray or Clone. None of these fields is ReadOnly, so the whole
    ''' array can also be replaced by assignment. This list holds 10 entries, indexes 0 to 9.
    ''' </summary>
    Public Shared ag_Beton_traverslist() As String = {Localization.UiStrings.axY(), Localization.UiStrings.axy(), Localization.UiStrings.axZ(), Localization.UiStrings.axz(), Localization.UiStrings.aYA(), Localization.UiStrings.aYa(),
                                                      Localization.UiStrings.aYB(), Localization.UiStrings.aYb(), Localization.UiStrings.aYC(), Localization.UiStrings.aYc()}

    ''' <summary>
    ''' This list holds 26 entries, so valid indexes run from 0 to 25.
    ''' </summary>
    Public Shared aydinlatmaDirKonsolList() As String = {Localization.UiStrings.aYD(), Localization.UiStrings.aYd(), Localization.UiStrings.aYE(), Localization.UiStrings.aYe(), Localization.UiStrings.aYF(), Localization.UiStrings.aYf(), Localization.UiStrings.aYG(), Localization.UiStrings.aYg(),
                                                         Localization.UiStrings.aYH(), Localization.UiStrings.aYh(), Localization.UiStrings.aYI(), Localization.UiStrings.aYi(),
                                                         Localization.UiStrings.aYJ(), Localization.UiStrings.aYj(), Localization.UiStrings.aYK(), Localization.UiStrings.aYk(), Localization.UiStrings.aYL(), Localization.UiStrings.aYl(),
                                                         Localization.UiStrings.aYM(), Localization.UiStrings.aYm(), Localization.UiStrings.aYN(), Localization.UiStrings.aYn(), Localization.UiStrings.aYO(), Localization.UiStrings.aYo(), Localization.UiStrings.aYP(), Localization.UiStrings.aYp()}
    ''' <summary>
    ''' This list holds 22 entries.
    ''' </summary>
    Public Shared yg_Beton_TraversveKonsolList() As String = {Localization.UiStrings.KN(), Localization.UiStrings.Kn(), Localization.UiStrings.KO(), Localization.UiStrings.Ko(), Localization.UiStrings.Jp(), Localization.UiStrings.KP(),
                                                              Localization.UiStrings.Kp(), Localization.UiStrings.KQ(), Localization.UiStrings.Kq(), Localization.UiStrings.Kr(), Localization.UiStrings.KS(), Localization.UiStrings.Ks(),
                                                              Localization.UiStrings.KT(), Localization.UiStrings.Kt(), Localization.UiStrings.KU(), Localization.UiStrings.Ku(), Localization.UiStrings.KV(), Localization.UiStrings.Kv(),
                                                              Localization.UiStrings.KW(), Localization.UiStrings.Kw(), Localization.UiStrings.LC(), Localization.UiStrings.Lc()}

    ''' <summary>
    ''' This list holds 12 entries.
    ''' </summary>
    Public Shared ag_demir_direklist() As String = {Localization.UiStrings.aUF(), Localization.UiStrings.aUf(),
                                                    Localization.UiStrings.aUG(), Localization.UiStrings.bF(), Localization.UiStrings.aUg(),
                                                    Localization.UiStrings.aUH(), Localization.UiStrings.aUh(), Localization.UiStrings.bf(),
                                                    Localization.UiStrings.Jk(), Localization.UiStrings.JL(), Localization.UiStrings.aUI(), Localization.UiStrings.aUi()}
    ''' <summary>
    ''' This list holds 12 entries.
    ''' </summary>
    Public Shared ag_galvaniz_direklist() As String = {Localization.UiStrings.aYQ(), Localization.UiStrings.aYq(),
                                                       Localization.UiStrings.aYR(), Localization.UiStrings.aYr(), Localization.UiStrings.aYS(), Localization.UiStrings.aYs(),
                                                       Localization.UiStrings.aYT(), Localization.UiStrings.aYt(), Localization.UiStrings.aYU(), Localization.UiStrings.aYu(), Localization.UiStrings.aYV(), Localization.UiStrings.aYv()}
    ''' <summary>
    ''' This list holds 20 entries.
    ''' </summary>
    Public Shared ag_og_demir_direklist() As String = {Localization.UiStrings.aUo(), Localization.UiStrings.aUP(),
                                                              Localization.UiStrings.aUp(),
                                                              Localization.UiStrings.aUQ(),
                                                              Localization.UiStrings.aUq(), Localization.UiStrings.aUR(),
                                                              Localization.UiStrings.aUr(), Localization.UiStrings.aUS(), Localization.UiStrings.aUs(), Localization.UiStrings.aUT(),
                                                              Localization.UiStrings.aUt(), Localization.UiStrings.bG(), Localization.UiStrings.aUU(), Localization.UiStrings.aUu(), Localization.UiStrings.bH(), Localization.UiStrings.bg(),
                                                              Localization.UiStrings.aUV(), Localization.UiStrings.aUv(), Localization.UiStrings.aUW(), Localization.UiStrings.aUw()}

    ''' <summary>
    ''' This list holds 19 entries.
    ''' </summary>
    Public Shared ag_og_galvaniz_direklist() As String = {Localization.UiStrings.aYW(), Localization.UiStrings.aYw(), Localization.UiStrings.aYX(),
                                                          Localization.UiStrings.aYx(),
                                                          Localization.UiStrings.aYY(), Localization.UiStrings.aYy(),
                                                          Localization.UiStrings.aYZ(), Localization.UiStrings.aYz(), Localization.UiStrings.ayA(), Localization.UiStrings.aya(),
                                                          Localization.UiStrings.ayB(), Localization.UiStrings.ayb(), Localization.UiStrings.ayC(), Localization.UiStrings.ayc(), Localization.UiStrings.ayD(), Localization.UiStrings.ayd(),
                                                          Localization.UiStrings.ayE(), Localization.UiStrings.aye(), Localization.UiStrings.ayF()}
    ''' <summary>
    ''' This list holds 8 entries, written as four pairs.
    ''' </summary>
    Public Shared tr_demir_direklist() As String = {Localization.UiStrings.alB(), Localization.UiStrings.alb(),
                                                    Localization.UiStrings.alC(), Localization.UiStrings.alc(),
                                                    Localization.UiStrings.aNA(), Localization.UiStrings.aNa(),
                                                    Localization.UiStrings.aNB(), Localization.UiStrings.aNb()}

    ''' <summary>
    ''' This list holds 18 entries, one call per line.
    ''' </summary>
    Public Shared ag_galv_demir_traverslerslist() As String = {Localization.UiStrings.ayf(),
                                                               Localization.UiStrings.ayG(),
                                                               Localization.UiStrings.ayg(),
                                                               Localization.UiStrings.ayG(),
                                                               Localization.UiStrings.ayH(),
                                                               Localization.UiStrings.ayh(),
                                                               Localization.UiStrings.ayI(),
                                                               Localization.UiStrings.ayi(),
                                                               Localization.UiStrings.ayJ(),
                                                               Localization.UiStrings.ayj(),
                                                               Localization.UiStrings.ayK(),
                                                               Localization.UiStrings.ayk(),
                                                               Localization.UiStrings.ayL(),
                                                               Localization.UiStrings.ayl(),
                                                               Localization.UiStrings.ayM(),
                                                               Localization.UiStrings.aym(),
                                                               Localization.UiStrings.ayN(),
                                                               Localization.UiStrings.ayn()}
    ''' <summary>
    ''' This list holds 6 entries.
    ''' </summary>
    Public Shared og_galv_demir_traverslerslist() As String = {Localization.UiStrings.ayO(), Localization.UiStrings.ayo(),
                                                               Localization.UiStrings.ayP(), Localization.UiStrings.ayp(),
                                                               Localization.UiStrings.ayQ(), Localization.UiStrings.ayq()}
    ''' <summary>
    ''' This list holds 23 entries.
    ''' </summary>
    Public Shared og_demir_direklist() As String = {Localization.UiStrings.ayR(), Localization.UiStrings.ayr(),
                                                    Localization.UiStrings.ayS(), Localization.UiStrings.ays(),
                                                    Localization.UiStrings.ayT(), Localization.UiStrings.ayt(),
                                                    Localization.UiStrings.ayU(),
                                                    Localization.UiStrings.ayu(),
                                                    Localization.UiStrings.ayV(),
                                                    Localization.UiStrings.ayv(),
                                                    Localization.UiStrings.ayW(), Localization.UiStrings.ayw(),
                                                    Localization.UiStrings.ayX(), Localization.UiStrings.ayx(),
                                                    Localization.UiStrings.ayY(), Localization.UiStrings.ayy(),
                                                    Localization.UiStrings.ayZ(), Localization.UiStrings.ayz(),
                                                    Localization.UiStrings.aZA(), Localization.UiStrings.aZa(),
                                                   Localization.UiStrings.aZB(), Localization.UiStrings.aZb(),
                                                   Localization.UiStrings.aZC()}
    ''' <summary>
    ''' This list holds 21 entries.
    ''' </summary>
    Public Shared og_demir_traverslist() As String = {Localization.UiStrings.aZc(), Localization.UiStrings.aZD(),
                                                      Localization.UiStrings.aZd(), Localization.UiStrings.aZE(),
                                                      Localization.UiStrings.aZe(),
                                                      Localization.UiStrings.aZF(),
                                                      Localization.UiStrings.aZf(),
                                                      Localization.UiStrings.aZG(),
                                                      Localization.UiStrings.aZg(),
                                                      Localization.UiStrings.aZH(),
                                                      Localization.UiStrings.aZF(),
                                                      Localization.UiStrings.aZf(),
                                                      Localization.UiStrings.aZG(),
                                                      Localization.UiStrings.aZg(),
                                                      Localization.UiStrings.aZH(),
                                                      Localization.UiStrings.aZh(),
                                                      Localization.UiStrings.aZI(),
                                                      Localization.UiStrings.aZi(),
                                                      Localization.UiStrings.aZJ(),
                                                      Localization.UiStrings.aZi(),
                                                      Localization.UiStrings.aZJ()}

    ''' <summary>
    ''' This list holds 20 entries. Many of the same calls appear again, in the same relative order,
    ''' in malzeme_kategori_listesi below. The two lists are separate arrays, so an edit to one is
    ''' not seen in the other.
    ''' </summary>
    Public Shared malzeme_kategori_listesi_ag() As String = {Localization.UiStrings.aZj(), Localization.UiStrings.aZK(),
                                                             Localization.UiStrings.aZk(), Localization.UiStrings.aZL(),
                                                             Localization.UiStrings.aZl(), Localization.UiStrings.aZM(),
                                                             Localization.UiStrings.aZm(), Localization.UiStrings.aZN(),
                                                             Localization.UiStrings.aZn(),
                                                             Localization.UiStrings.aZO(),
                                                             Localization.UiStrings.aZo(),
                                                             Localization.UiStrings.aZP(),
                                                             Localization.UiStrings.aZp(),
                                                             Localization.UiStrings.aZQ(),
                                                             Localization.UiStrings.aZq(),
                                                             Localization.UiStrings.aZR(),
                                                             Localization.UiStrings.aZr(),
                                                             Localization.UiStrings.aZS(),
                                                             Localization.UiStrings.aZs(),
                                                             Localization.UiStrings.aZT()}
    ''' <summary>
    ''' This list holds 35 entries. It starts with two calls that the _ag list does not have, and it
    ''' interleaves further calls between the ones the two lists share. A given index therefore does
    ''' not refer to the same item in both lists.
    ''' </summary>
    Public Shared malzeme_kategori_listesi() As String = {Localization.UiStrings.aZt(), Localization.UiStrings.aZU(), Localization.UiStrings.aZj(), Localization.UiStrings.aZK(),
                                                          Localization.UiStrings.aZk(), Localization.UiStrings.aZu(),
                                                          Localization.UiStrings.aZV(), Localization.UiStrings.aZv(),
                                                          Localization.UiStrings.aZW(), Localization.UiStrings.aZw(),
                                                          Localization.UiStrings.aZX(), Localization.UiStrings.aZx(),
                                                          Localization.UiStrings.aZL(), Localization.UiStrings.aZY(),
                                                          Localization.UiStrings.aZy(), Localization.UiStrings.aZZ(),
                                                          Localization.UiStrings.aZz(), Localization.UiStrings.aZm(),
                                                          Localization.UiStrings.aZN(), Localization.UiStrings.aZn(),
                                                          Localization.UiStrings.aZO(), Localization.UiStrings.aZo(),
                                                          Localization.UiStrings.aZP(), Localization.UiStrings.aZp(),
                                                          Localization.UiStrings.aZQ(), Localization.UiStrings.azA(),
                                                          Localization.UiStrings.aza(), Localization.UiStrings.azB(),
                                                          Localization.UiStrings.azb(), Localization.UiStrings.aZq(),
                                                          Localization.UiStrings.aZR(), Localization.UiStrings.aZr(),
                                                          Localization.UiStrings.aZS(), Localization.UiStrings.aZs(),
                                                          Localization.UiStrings.aZT()}

    ''' <summary>
    ''' This list holds 20 entries.
    ''' </summary>
    Public Shared malzeme_kategori_listesi_kabin() As String = {Localization.UiStrings.azC(), Localization.UiStrings.azc(), Localization.UiStrings.azD(),
                                                                Localization.UiStrings.azd(), Localization.UiStrings.azE(),
                                                                Localization.UiStrings.aze(), Localization.UiStrings.azF(),
                                                                Localization.UiStrings.azf(), Localization.UiStrings.azG(),
                                                                Localization.UiStrings.azg(), Localization.UiStrings.azH(),
                                                                Localization.UiStrings.azh(), Localization.UiStrings.azI(),
                                                                Localization.UiStrings.azi(), Localization.UiStrings.azJ(),
                                                                Localization.UiStrings.azj(), Localization.UiStrings.azK(),
                                                                Localization.UiStrings.azk(), Localization.UiStrings.azL(),
                                                                Localization.UiStrings.azl()}

    ''' <summary>
    ''' This list holds 21 entries.
    ''' </summary>
    Public Shared ayd_galv_sac_listesi() As String = {Localization.UiStrings.azM(), Localization.UiStrings.azm(), Localization.UiStrings.azN(),
                                                      Localization.UiStrings.azn(),
                                                      Localization.UiStrings.azO(),
                                                      Localization.UiStrings.azo(),
                                                      Localization.UiStrings.azP(),
                                                      Localization.UiStrings.azp(),
                                                      Localization.UiStrings.azQ(),
                                                      Localization.UiStrings.azq(),
                                                      Localization.UiStrings.azR(),
                                                      Localization.UiStrings.azr(),
                                                      Localization.UiStrings.azS(),
                                                      Localization.UiStrings.azs(),
                                                      Localization.UiStrings.azT(),
                                                      Localization.UiStrings.azt(),
                                                      Localization.UiStrings.azU(),
                                                      Localization.UiStrings.azu(),
                                                      Localization.UiStrings.azV(),
                                                      Localization.UiStrings.azv(),
                                                      Localization.UiStrings.azW()}
    ''' <summary>
    ''' This list holds 21 entries, the same count as ayd_galv_sac_listesi, but the two lists are
    ''' filled from different calls.
    ''' </summary>
    Public Shared ayd_galv_sac_cift_listesi() As String = {Localization.UiStrings.azw(), Localization.UiStrings.azX(), Localization.UiStrings.azx(),
                                                           Localization.UiStrings.azY(), Localization.UiStrings.azy(),
                                                           Localization.UiStrings.azZ(), Localization.UiStrings.azz(),
                                                           Localization.UiStrings.BAA(), Localization.UiStrings.BAa(),
                                                           Localization.UiStrings.BAB(), Localization.UiStrings.BAb(),
                                                           Localization.UiStrings.BAC(), Localization.UiStrings.BAc(),
                                                           Localization.UiStrings.BAD(), Localization.UiStrings.BAd(),
                                                           Localization.UiStrings.BAE(), Localization.UiStrings.BAe(),
                                                           Localization.UiStrings.BAF(), Localization.UiStrings.BAf(),
                                                           Localization.UiStrings.BAG(), Localization.UiStrings.BAg()}

    ''' <summary>
    ''' This list holds 55 entries, so valid indexes run from 0 to 54. Most of its calls have BA
    ''' names, but from index 23 onward it also draws on the al, ak, aL, OY and lb calls. None of
    ''' these calls is repeated within the list. Entries are placed in written order when the type
    ''' initializes. Inserting or removing a call therefore moves the index of every entry after it,
    ''' and any code that reads this array by position must change with it.
    ''' </summary>
    Public Shared EnhdemirdirekAdlari() As String = {Localization.UiStrings.BAH(), Localization.UiStrings.BAh(), Localization.UiStrings.BAI(),
                                                     Localization.UiStrings.BAi(), Localization.UiStrings.BAJ(),
                                                     Localization.UiStrings.BAj(), Localization.UiStrings.BAK(),
                                                     Localization.UiStrings.BAk(), Localization.UiStrings.BAL(),
                                                     Localization.UiStrings.BAl(), Localization.UiStrings.BAM(),
                                                     Localization.UiStrings.BAm(), Localization.UiStrings.BAN(),
                                                     Localization.UiStrings.BAn(), Localization.UiStrings.BAO(),
                                                     Localization.UiStrings.BAo(), Localization.UiStrings.BAP(),
                                                     Localization.UiStrings.BAp(), Localization.UiStrings.BAQ(),
                                                     Localization.UiStrings.BAq(), Localization.UiStrings.BAR(),
                                                     Localization.UiStrings.BAr(), Localization.UiStrings.BAS(),
                                                     Localization.UiStrings.BAs(), Localization.UiStrings.alD(),
                                                     Localization.UiStrings.ald(), Localization.UiStrings.akX(),
                                                     Localization.UiStrings.alE(), Localization.UiStrings.aLa(),
                                                     Localization.UiStrings.aLB(), Localization.UiStrings.ale(),
                                                     Localization.UiStrings.alF(), Localization.UiStrings.OY(),
                                                     Localization.UiStrings.BAT(), Localization.UiStrings.alf(),
                                                     Localization.UiStrings.alG(), Localization.UiStrings.alg(),
                                                     Localization.UiStrings.alH(), Localization.UiStrings.alh(),
                                                     Localization.UiStrings.alI(), Localization.UiStrings.ali(),
                                                     Localization.UiStrings.alJ(), Localization.UiStrings.alj(),
                                                     Localization.UiStrings.alK(), Localization.UiStrings.alk(),
                                                     Localization.UiStrings.alL(), Localization.UiStrings.all(),
                                                     Localization.UiStrings.alM(), Localization.UiStrings.lb(),
                                                     Localization.UiStrings.alm(), Localization.UiStrings.alN(),
                                                     Localization.UiStrings.aln(), Localization.UiStrings.alO(),
                                                     Localization.UiStrings.BAt(), Localization.UiStrings.BAU()}

    ''' <summary>
    ''' This list holds 62 entries, indexes 0 to 61, written as three lines of 16 calls and a last
    ''' line of 14. Its third call, BAv, is also used in enh_pigeon, but each array stores the
    ''' result in its own slot. Assigning a new value to that element here does not change
    ''' enh_pigeon, and assigning one there does not change this list.
    ''' </summary>
    Public Shared ayd_beton_I_list() As String = {Localization.UiStrings.BAu(), Localization.UiStrings.BAV(), Localization.UiStrings.BAv(), Localization.UiStrings.BAW(), Localization.UiStrings.BAw(), Localization.UiStrings.BAX(), Localization.UiStrings.BAx(), Localization.UiStrings.BAY(), Localization.UiStrings.BAy(), Localization.UiStrings.BAZ(), Localization.UiStrings.BAz(), Localization.UiStrings.BaA(), Localization.UiStrings.Baa(), Localization.UiStrings.BaB(), Localization.UiStrings.Bab(), Localization.UiStrings.BaC(),
                                                  Localization.UiStrings.Bac(), Localization.UiStrings.BaD(), Localization.UiStrings.Bad(), Localization.UiStrings.BaE(), Localization.UiStrings.Bae(), Localization.UiStrings.BaF(), Localization.UiStrings.Baf(), Localization.UiStrings.BaG(), Localization.UiStrings.Bag(), Localization.UiStrings.BaH(), Localization.UiStrings.Bah(), Localization.UiStrings.BaI(), Localization.UiStrings.Bai(), Localization.UiStrings.BaJ(), Localization.UiStrings.Baj(), Localization.UiStrings.BaK(),
                                                  Localization.UiStrings.Bak(), Localization.UiStrings.BaL(), Localization.UiStrings.Bal(), Localization.UiStrings.BaM(), Localization.UiStrings.Bam(), Localization.UiStrings.BaN(), Localization.UiStrings.Ban(), Localization.UiStrings.BaO(), Localization.UiStrings.Bao(), Localization.UiStrings.BaP(), Localization.UiStrings.Bap(), Localization.UiStrings.BaQ(), Localization.UiStrings.Baq(), Localization.UiStrings.BaR(), Localization.UiStrings.Bar(), Localization.UiStrings.BaS(),
                                                  Localization.UiStrings.Bas(), Localization.UiStrings.BaT(), Localization.UiStrings.Bat(), Localization.UiStrings.BaU(), Localization.UiStrings.Bau(), Localization.UiStrings.BaV(), Localization.UiStrings.Bav(), Localization.UiStrings.BaW(), Localization.UiStrings.Baw(), Localization.UiStrings.BaX(), Localization.UiStrings.Bax(), Localization.UiStrings.BaY(), Localization.UiStrings.Bay(), Localization.UiStrings.BaZ()}

    ''' <summary>
    ''' This list holds 62 entries, indexes 0 to 61, the same count and line layout as
    ''' ayd_beton_I_list, but every call here is different from those in that list. The two arrays
    ''' are independent. If code pairs an index of one with the same index of the other, adding or
    ''' removing an entry in only one of them breaks that pairing.
    ''' </summary>
    Public Shared ayd_beton_II_list() As String = {Localization.UiStrings.Baz(), Localization.UiStrings.BBA(), Localization.UiStrings.BBa(), Localization.UiStrings.BBB(), Localization.UiStrings.BBb(), Localization.UiStrings.BBC(), Localization.UiStrings.BBc(), Localization.UiStrings.BBD(), Localization.UiStrings.BBd(), Localization.UiStrings.BBE(), Localization.UiStrings.BBe(), Localization.UiStrings.BBF(), Localization.UiStrings.BBf(), Localization.UiStrings.BBG(), Localization.UiStrings.BBg(), Localization.UiStrings.BBH(),
                                                   Localization.UiStrings.BBh(), Localization.UiStrings.BBI(), Localization.UiStrings.BBi(), Localization.UiStrings.BBJ(), Localization.UiStrings.BBj(), Localization.UiStrings.BBK(), Localization.UiStrings.BBk(), Localization.UiStrings.BBL(), Localization.UiStrings.BBl(), Localization.UiStrings.BBM(), Localization.UiStrings.BBm(), Localization.UiStrings.BBN(), Localization.UiStrings.BBn(), Localization.UiStrings.BBO(), Localization.UiStrings.BBo(), Localization.UiStrings.BBP(),
                                                   Localization.UiStrings.BBp(), Localization.UiStrings.BBQ(), Localization.UiStrings.BBq(), Localization.UiStrings.BBR(), Localization.UiStrings.BBr(), Localization.UiStrings.BBS(), Localization.UiStrings.BBs(), Localization.UiStrings.BBT(), Localization.UiStrings.BBt(), Localization.UiStrings.BBU(), Localization.UiStrings.BBu(), Localization.UiStrings.BBV(), Localization.UiStrings.BBv(), Localization.UiStrings.BBW(), Localization.UiStrings.BBw(), Localization.UiStrings.BBX(),
                                                   Localization.UiStrings.BBx(), Localization.UiStrings.BBY(), Localization.UiStrings.BBy(), Localization.UiStrings.BBZ(), Localization.UiStrings.BBz(), Localization.UiStrings.BbA(), Localization.UiStrings.Bba(), Localization.UiStrings.BbB(), Localization.UiStrings.Bbb(), Localization.UiStrings.BbC(), Localization.UiStrings.Bbc(), Localization.UiStrings.BbD(), Localization.UiStrings.Bbd(), Localization.UiStrings.BbE()}

    ''' <summary>
    ''' This list holds 50 entries, indexes 0 to 49. It is declared As String(), so readers get
    ''' String elements directly, unlike the enh_pigeon arrays further down. enh_swl_zincir, which
    ''' follows, is a separate 5-entry array with its own calls, so an index valid here can be out
    ''' of range there.
    ''' </summary>
    Public Shared enh_swl() As String = {Localization.UiStrings.Bbe(), Localization.UiStrings.BbF(), Localization.UiStrings.Bbf(), Localization.UiStrings.BbG(), Localization.UiStrings.Bbg(), Localization.UiStrings.BbH(), Localization.UiStrings.Bbh(), Localization.UiStrings.BbI(), Localization.UiStrings.Bbi(), Localization.UiStrings.BbJ(), Localization.UiStrings.Bbj(), Localization.UiStrings.BbK(), Localization.UiStrings.Bbk(), Localization.UiStrings.BbL(), Localization.UiStrings.Bbl(), Localization.UiStrings.BbM(),
                                        Localization.UiStrings.Bbm(), Localization.UiStrings.BbN(), Localization.UiStrings.Bbn(), Localization.UiStrings.BbO(), Localization.UiStrings.Bbo(), Localization.UiStrings.BbP(), Localization.UiStrings.Bbp(), Localization.UiStrings.BbQ(), Localization.UiStrings.Bbq(), Localization.UiStrings.BbR(), Localization.UiStrings.Bbr(), Localization.UiStrings.BbS(), Localization.UiStrings.Bbs(), Localization.UiStrings.BbT(), Localization.UiStrings.Bbt(), Localization.UiStrings.BbU(),
                                        Localization.UiStrings.Bbu(), Localization.UiStrings.BbV(), Localization.UiStrings.Bbv(), Localization.UiStrings.BbW(), Localization.UiStrings.Bbw(), Localization.UiStrings.BbX(), Localization.UiStrings.Bbx(), Localization.UiStrings.BbY(), Localization.UiStrings.Bby(), Localization.UiStrings.BbZ(), Localization.UiStrings.Bbz(), Localization.UiStrings.BCA(), Localization.UiStrings.BCa(), Localization.UiStrings.BCB(), Localization.UiStrings.BCb(), Localization.UiStrings.BCC(),
                                        Localization.UiStrings.BCc(), Localization.UiStrings.BCD()}

    ''' <summary>
    ''' This list holds 5 entries, indexes 0 to 4.
    ''' </summary>
    Public Shared enh_swl_zincir() As String = {Localization.UiStrings.BCd(), Localization.UiStrings.BCE(), Localization.UiStrings.BCe(), Localization.UiStrings.BCF(), Localization.UiStrings.BCf()}

    ''' <summary>
    ''' This list holds 70 entries, indexes 0 to 69. Its first written line has 17 calls, its second
    ''' 18, the next two 16 each and the last 3, so the line breaks do not mark a fixed group size.
    ''' It is declared As String(), while enh_pigeon, declared right after it without an As clause,
    ''' is an Object() array. Code that handles both must treat their element types differently.
    ''' </summary>
    Public Shared enh_raven() As String = {Localization.UiStrings.BCG(), Localization.UiStrings.BCg(), Localization.UiStrings.BCH(), Localization.UiStrings.BCh(), Localization.UiStrings.BCI(), Localization.UiStrings.BCi(), Localization.UiStrings.BCJ(), Localization.UiStrings.BCj(), Localization.UiStrings.BCK(), Localization.UiStrings.BCk(), Localization.UiStrings.BCL(), Localization.UiStrings.BCl(), Localization.UiStrings.BCM(), Localization.UiStrings.BCm(), Localization.UiStrings.BCN(), Localization.UiStrings.BCn(), Localization.UiStrings.BCO(),
                                           Localization.UiStrings.BCo(), Localization.UiStrings.BCP(), Localization.UiStrings.BCp(), Localization.UiStrings.BCQ(), Localization.UiStrings.BCq(), Localization.UiStrings.BCR(), Localization.UiStrings.BCr(), Localization.UiStrings.BCS(), Localization.UiStrings.BCs(), Localization.UiStrings.BCT(), Localization.UiStrings.BCt(), Localization.UiStrings.BCU(), Localization.UiStrings.BCu(), Localization.UiStrings.BCV(), Localization.UiStrings.BCv(), Localization.UiStrings.BCW(), Localization.UiStrings.BCw(), Localization.UiStrings.BCX(),
                                           Localization.UiStrings.BCx(), Localization.UiStrings.BCY(), Localization.UiStrings.BCy(), Localization.UiStrings.BCZ(), Localization.UiStrings.BCz(), Localization.UiStrings.BcA(), Localization.UiStrings.Bca(), Localization.UiStrings.BcB(), Localization.UiStrings.Bcb(), Localization.UiStrings.BcC(), Localization.UiStrings.Bcc(), Localization.UiStrings.BcD(), Localization.UiStrings.Bcd(), Localization.UiStrings.BcE(), Localization.UiStrings.Bce(), Localization.UiStrings.BcF(),
                                           Localization.UiStrings.Bcf(), Localization.UiStrings.BcG(), Localization.UiStrings.Bcg(), Localization.UiStrings.BcH(), Localization.UiStrings.Bch(), Localization.UiStrings.BcI(), Localization.UiStrings.Bci(), Localization.UiStrings.BcJ(), Localization.UiStrings.Bcj(), Localization.UiStrings.BcK(), Localization.UiStrings.Bck(), Localization.UiStrings.BcL(), Localization.UiStrings.Bcl(), Localization.UiStrings.BcM(), Localization.UiStrings.Bcm(), Localization.UiStrings.BcN(),
                                           Localization.UiStrings.Bcn(), Localization.UiStrings.BcO(), Localization.UiStrings.Bco()}
    ''' <summary>
    ''' This field has no As clause, and local type inference does not apply to fields, so
    ''' enh_pigeon is an Object() array, not a String() like the lists above. Readers get Object
    ''' elements and must convert them to String themselves. The compiler also accepts non-string
    ''' values stored into it. Passing it to ComboBox.Items.AddRange still works, because that
    ''' method takes Object().
    ''' </summary>
    Public Shared enh_pigeon() = {Localization.UiStrings.BcP(), Localization.UiStrings.Bcp(), Localization.UiStrings.BcQ(), Localization.UiStrings.Bcq(), Localization.UiStrings.BcR(), Localization.UiStrings.Bcr(), Localization.UiStrings.BcS(), Localization.UiStrings.Bcs(), Localization.UiStrings.BcT(), Localization.UiStrings.Bct(), Localization.UiStrings.BcU(),
                                  Localization.UiStrings.Bcu(), Localization.UiStrings.BcV(), Localization.UiStrings.Bcv(), Localization.UiStrings.BcW(), Localization.UiStrings.Bcw(), Localization.UiStrings.BcX(), Localization.UiStrings.Bcx(), Localization.UiStrings.BcY(), Localization.UiStrings.Bcy(), Localization.UiStrings.BcZ(),
                                  Localization.UiStrings.Bcz(), Localization.UiStrings.BDA(), Localization.UiStrings.BDa(), Localization.UiStrings.BDB(), Localization.UiStrings.BDb(), Localization.UiStrings.BDC(), Localization.UiStrings.BDc(), Localization.UiStrings.BDD(), Localization.UiStrings.BDd(), Localization.UiStrings.BDE(),
                                  Localization.UiStrings.BDe(), Localization.UiStrings.BDF(), Localization.UiStrings.BDf(), Localization.UiStrings.BDG(), Localization.UiStrings.BDg(), Localization.UiStrings.BDH(), Localization.UiStrings.BDh(), Localization.UiStrings.BDI(), Localization.UiStrings.BDi(), Localization.UiStrings.BDJ(),
                                  Localization.UiStrings.BDj(), Localization.UiStrings.BDK(), Localization.UiStrings.BDk(), Localization.UiStrings.BDL(), Localization.UiStrings.BDl(), Localization.UiStrings.BDM(), Localization.UiStrings.BDm(), Localization.UiStrings.BDN(), Localization.UiStrings.BDn(), Localization.UiStrings.BDO(),
                                  Localization.UiStrings.BDo(), Localization.UiStrings.BDP(), Localization.UiStrings.BDp(), Localization.UiStrings.BDQ(), Localization.UiStrings.BDq(), Localization.UiStrings.BDR(), Localization.UiStrings.BAv(), Localization.UiStrings.BDr(), Localization.UiStrings.BDS(), Localization.UiStrings.BDs(),
                                  Localization.UiStrings.BDT(), Localization.UiStrings.BDt(), Localization.UiStrings.BDU(), Localization.UiStrings.BDu(), Localization.UiStrings.BDV(), Localization.UiStrings.BDv(), Localization.UiStrings.BDW(), Localization.UiStrings.BDw(), Localization.UiStrings.BDX(), Localization.UiStrings.BDx(),
                                  Localization.UiStrings.BDY(), Localization.UiStrings.BDy(), Localization.UiStrings.BDZ(), Localization.UiStrings.BDz(), Localization.UiStrings.BdA(), Localization.UiStrings.Bda(), Localization.UiStrings.BdB(), Localization.UiStrings.Bdb(), Localization.UiStrings.BdC()}
    ''' <summary>
    ''' This is also an Object() array, for the same reason as enh_pigeon: there is no As clause on
    ''' the field. It holds 56 entries, so valid indexes run from 0 to 55.
    ''' </summary>
    Public Shared enh_pigeon_2_devre() = {Localization.UiStrings.Bdc(), Localization.UiStrings.BdD(), Localization.UiStrings.Bdd(), Localization.UiStrings.BdE(), Localization.UiStrings.Bde(), Localization.UiStrings.BdF(), Localization.UiStrings.Bdf(), Localization.UiStrings.BdG(), Localization.UiStrings.Bdg(), Localization.UiStrings.BdH(),
                                          Localization.UiStrings.Bdh(), Localization.UiStrings.BdI(), Localization.UiStrings.Bdi(), Localization.UiStrings.BdJ(), Localization.UiStrings.Bdj(), Localization.UiStrings.BdK(), Localization.UiStrings.Bdk(), Localization.UiStrings.BdL(), Localization.UiStrings.Bdl(), Localization.UiStrings.BdM(),
                                          Localization.UiStrings.Bdm(), Localization.UiStrings.BdN(), Localization.UiStrings.Bdn(), Localization.UiStrings.BdO(), Localization.UiStrings.Bdo(), Localization.UiStrings.BdP(), Localization.UiStrings.Bdp(), Localization.UiStrings.BdQ(), Localization.UiStrings.Bdq(), Localization.UiStrings.BdR(),
                                          Localization.UiStrings.Bdr(), Localization.UiStrings.BdS(), Localization.UiStrings.Bds(), Localization.UiStrings.BdT(), Localization.UiStrings.Bdt(), Localization.UiStrings.BdU(), Localization.UiStrings.Bdu(), Localization.UiStrings.BdV(), Localization.UiStrings.Bdv(), Localization.UiStrings.BdW(),
                                          Localization.UiStrings.Bdw(), Localization.UiStrings.BdX(), Localization.UiStrings.Bdx(), Localization.UiStrings.BdY(), Localization.UiStrings.Bdy(), Localization.UiStrings.BdZ(), Localization.UiStrings.Bdz(), Localization.UiStrings.BEA(), Localization.UiStrings.BEa(), Localization.UiStrings.BEB(),
                                          Localization.UiStrings.BEb(), Localization.UiStrings.BEC(), Localization.UiStrings.BEc(), Localization.UiStrings.BED(), Localization.UiStrings.BEd(), Localization.UiStrings.BEE()}
    ''' <summary>
    ''' This is also an Object() array, since there is no As clause. It holds 16 entries.
    ''' </summary>
    Public Shared enh_pigeon_6_devre() = {Localization.UiStrings.BEe(), Localization.UiStrings.BEF(), Localization.UiStrings.BEf(), Localization.UiStrings.BEG(), Localization.UiStrings.BEg(), Localization.UiStrings.BEH(), Localization.UiStrings.BEh(), Localization.UiStrings.BEI(),
                                          Localization.UiStrings.BEi(), Localization.UiStrings.BEJ(), Localization.UiStrings.BEj(), Localization.UiStrings.BEK(), Localization.UiStrings.BEk(), Localization.UiStrings.BEL(), Localization.UiStrings.BEl(), Localization.UiStrings.BEM()}
    ''' <summary>
    ''' This is also an Object() array, since there is no As clause. It holds 14 entries.
    ''' </summary>
    Public Shared enh_pigeon_4_devre() = {Localization.UiStrings.BEm(), Localization.UiStrings.BEN(), Localization.UiStrings.BEn(), Localization.UiStrings.BEO(), Localization.UiStrings.BEo(), Localization.UiStrings.BEP(), Localization.UiStrings.BEp(), Localization.UiStrings.BEQ(),
                                          Localization.UiStrings.BEq(), Localization.UiStrings.BER(), Localization.UiStrings.BEr(), Localization.UiStrings.BES(), Localization.UiStrings.BEs(), Localization.UiStrings.BET()}
    ''' <summary>
    ''' This is also an Object() array, since there is no As clause. It holds 54 entries.
    ''' </summary>
    Public Shared enh_266_477() = {Localization.UiStrings.BEt(), Localization.UiStrings.BEU(), Localization.UiStrings.BEu(), Localization.UiStrings.BEV(), Localization.UiStrings.BEv(), Localization.UiStrings.BEW(), Localization.UiStrings.BEw(), Localization.UiStrings.BEX(),
                                  Localization.UiStrings.BEx(), Localization.UiStrings.BEY(), Localization.UiStrings.BEy(), Localization.UiStrings.BEZ(), Localization.UiStrings.BEz(), Localization.UiStrings.BeA(), Localization.UiStrings.Bea(), Localization.UiStrings.BeB(), Localization.UiStrings.Beb(), Localization.UiStrings.BeC(), Localization.UiStrings.Bec(), Localization.UiStrings.BeD(), Localization.UiStrings.Bed(), Localization.UiStrings.BeE(),
                                  Localization.UiStrings.Bee(), Localization.UiStrings.BeF(), Localization.UiStrings.Bef(), Localization.UiStrings.BeG(), Localization.UiStrings.Beg(), Localization.UiStrings.BeH(), Localization.UiStrings.Beh(), Localization.UiStrings.BeI(), Localization.UiStrings.Bei(), Localization.UiStrings.BeJ(), Localization.UiStrings.Bej(), Localization.UiStrings.BeK(), Localization.UiStrings.Bek(), Localization.UiStrings.BeL(),
                                  Localization.UiStrings.Bel(), Localization.UiStrings.BeM(), Localization.UiStrings.Bem(), Localization.UiStrings.BeN(), Localization.UiStrings.Ben(), Localization.UiStrings.BeO(), Localization.UiStrings.Beo(), Localization.UiStrings.BeP(), Localization.UiStrings.Bep(), Localization.UiStrings.BeQ(), Localization.UiStrings.Beq(), Localization.UiStrings.BeR(), Localization.UiStrings.Ber(), Localization.UiStrings.BeS(),
                                  Localization.UiStrings.Bes(), Localization.UiStrings.BeT(), Localization.UiStrings.Bet(), Localization.UiStrings.BeU()}

    ''' <summary>
    ''' This is also an Object() array, since there is no As clause. It holds 10 entries, so valid
    ''' indexes run from 0 to 9.
    ''' </summary>
    Public Shared enh_477_4devre_3_0_ilaveli() = {Localization.UiStrings.Beu(), Localization.UiStrings.BeV(), Localization.UiStrings.Bev(), Localization.UiStrings.BeW(), Localization.UiStrings.Bew(), Localization.UiStrings.BeX(), Localization.UiStrings.Bex(), Localization.UiStrings.BeY(), Localization.UiStrings.Bey(),
        Localization.UiStrings.BeZ()}

    ''' <summary>
    ''' This is also an Object() array, since there is no As clause. It holds 16 entries.
    ''' </summary>
    Public Shared enh_477_4devre() = {Localization.UiStrings.Bez(), Localization.UiStrings.BFA(), Localization.UiStrings.BFa(), Localization.UiStrings.BFB(), Localization.UiStrings.BFb(), Localization.UiStrings.BFC(), Localization.UiStrings.BFc(), Localization.UiStrings.BFD(),
                                  Localization.UiStrings.BFd(), Localization.UiStrings.BFE(), Localization.UiStrings.BFe(), Localization.UiStrings.BFF(), Localization.UiStrings.BFf(), Localization.UiStrings.BFG(), Localization.UiStrings.BFg(), Localization.UiStrings.BFH()}

    ''' <summary>
    ''' DimensionTable is 24 rows by 8 columns and is Private. Column 6 is aSW in the first 16 rows
    ''' and ry in the last 8. The square brackets around [on], [and] and [To] are required because
    ''' On, And and To are Visual Basic keywords; without them these calls do not compile.
    ''' </summary>
    Private Shared DimensionTable(,) As String = {{Localization.UiStrings.anA(), Localization.UiStrings.RV(), Localization.UiStrings.BFh(), Localization.UiStrings.qB(), Localization.UiStrings.BFI(), Localization.UiStrings.Qu(), Localization.UiStrings.aSW(), Localization.UiStrings.rx()},
        {Localization.UiStrings.anb(), Localization.UiStrings.Rw(), Localization.UiStrings.BFi(), Localization.UiStrings.qB(), Localization.UiStrings.BFI(), Localization.UiStrings.Qu(), Localization.UiStrings.aSW(), Localization.UiStrings.rx()},
       {Localization.UiStrings.anD(), Localization.UiStrings.RY(), Localization.UiStrings.BFJ(), Localization.UiStrings.qb(), Localization.UiStrings.BFj(), Localization.UiStrings.QV(), Localization.UiStrings.aSW(), Localization.UiStrings.rx()},
       {Localization.UiStrings.anE(), Localization.UiStrings.RZ(), Localization.UiStrings.BFK(), Localization.UiStrings.qC(), Localization.UiStrings.BFk(), Localization.UiStrings.[on](), Localization.UiStrings.aSW(), Localization.UiStrings.rX()},
         {Localization.UiStrings.anf(), Localization.UiStrings.ni(), Localization.UiStrings.BFL(), Localization.UiStrings.qC(), Localization.UiStrings.BFk(), Localization.UiStrings.[on](), Localization.UiStrings.aSW(), Localization.UiStrings.rX()},
        {Localization.UiStrings.anH(), Localization.UiStrings.rC(), Localization.UiStrings.BFl(), Localization.UiStrings.qc(), Localization.UiStrings.BFM(), Localization.UiStrings.Qv(), Localization.UiStrings.aSW(), Localization.UiStrings.rX()},
        {Localization.UiStrings.BFm(), Localization.UiStrings.rd(), Localization.UiStrings.BFN(), Localization.UiStrings.qD(), Localization.UiStrings.BFM(), Localization.UiStrings.Qv(), Localization.UiStrings.aSW(), Localization.UiStrings.rX()},
        {Localization.UiStrings.BFn(), Localization.UiStrings.rF(), Localization.UiStrings.BFO(), Localization.UiStrings.qd(), Localization.UiStrings.BFo(), Localization.UiStrings.QW(), Localization.UiStrings.aSW(), Localization.UiStrings.rX()},
        {Localization.UiStrings.ana(), Localization.UiStrings.rz(), Localization.UiStrings.BFP(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.rA(), Localization.UiStrings.aSW(), Localization.UiStrings.rv()},
       {Localization.UiStrings.anC(), Localization.UiStrings.oo(), Localization.UiStrings.BFQ(), Localization.UiStrings.rK(), Localization.UiStrings.BFq(), Localization.UiStrings.Rz(), Localization.UiStrings.aSW(), Localization.UiStrings.rv()},
       {Localization.UiStrings.[and](), Localization.UiStrings.sA(), Localization.UiStrings.BFR(), Localization.UiStrings.rk(), Localization.UiStrings.BFr(), Localization.UiStrings.rA(), Localization.UiStrings.aSW(), Localization.UiStrings.rv()},
        {Localization.UiStrings.ane(), Localization.UiStrings.sb(), Localization.UiStrings.BFS(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.rA(), Localization.UiStrings.aSW(), Localization.UiStrings.rv()},
        {Localization.UiStrings.anG(), Localization.UiStrings.sc(), Localization.UiStrings.BFs(), Localization.UiStrings.rL(), Localization.UiStrings.BFT(), Localization.UiStrings.ni(), Localization.UiStrings.aSW(), Localization.UiStrings.rv()},
        {Localization.UiStrings.anh(), Localization.UiStrings.se(), Localization.UiStrings.BFt(), Localization.UiStrings.rL(), Localization.UiStrings.BFT(), Localization.UiStrings.ni(), Localization.UiStrings.aSW(), Localization.UiStrings.rV()},
        {Localization.UiStrings.BFU(), Localization.UiStrings.sG(), Localization.UiStrings.BFu(), Localization.UiStrings.rl(), Localization.UiStrings.BFV(), Localization.UiStrings.ra(), Localization.UiStrings.aSW(), Localization.UiStrings.rV()},
        {Localization.UiStrings.BFv(), Localization.UiStrings.sI(), Localization.UiStrings.BFW(), Localization.UiStrings.rl(), Localization.UiStrings.BFV(), Localization.UiStrings.ra(), Localization.UiStrings.aSW(), Localization.UiStrings.rV()},
        {Localization.UiStrings.anB(), Localization.UiStrings.Tl(), Localization.UiStrings.BFw(), Localization.UiStrings.su(), Localization.UiStrings.BFX(), Localization.UiStrings.sG(), Localization.UiStrings.ry(), Localization.UiStrings.rt()},
        {Localization.UiStrings.anc(), Localization.UiStrings.TM(), Localization.UiStrings.BFx(), Localization.UiStrings.sT(), Localization.UiStrings.BFY(), Localization.UiStrings.se(), Localization.UiStrings.ry(), Localization.UiStrings.rt()},
        {Localization.UiStrings.bb(), Localization.UiStrings.TN(), Localization.UiStrings.BFy(), Localization.UiStrings.sT(), Localization.UiStrings.BFY(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()},
        {Localization.UiStrings.anF(), Localization.UiStrings.HZ(), Localization.UiStrings.BFZ(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()},
         {Localization.UiStrings.ang(), Localization.UiStrings.[To](), Localization.UiStrings.BfA(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()},
         {Localization.UiStrings.anI(), Localization.UiStrings.Tp(), Localization.UiStrings.Bfa(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()},
         {Localization.UiStrings.BfB(), Localization.UiStrings.Tq(), Localization.UiStrings.Bfb(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()},
          {Localization.UiStrings.BfC(), Localization.UiStrings.Ts(), Localization.UiStrings.Bfc(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.sE(), Localization.UiStrings.ry(), Localization.UiStrings.rT()}}


    ''' <summary>
    ''' ProfileTable is 27 rows by 7 columns and is Private. The rows form nine consecutive groups
    ''' of three that share the last column: Bfe, Bfi, BfN, BfR, Bft, Bfv, Bfx, BfZ and BGb. Rows 0
    ''' to 11 are keyed by the aN names. Rows 12 to 26 are keyed by the an names and bb, which also
    ''' key rows of DimensionTable.
    ''' </summary>
    Private Shared ProfileTable(,) As String = {{Localization.UiStrings.aNu(), Localization.UiStrings.RR(), Localization.UiStrings.BfD(), Localization.UiStrings.qA(), Localization.UiStrings.Bfd(), Localization.UiStrings.BfE(), Localization.UiStrings.Bfe()},
        {Localization.UiStrings.aNV(), Localization.UiStrings.rX(), Localization.UiStrings.BfF(), Localization.UiStrings.rM(), Localization.UiStrings.Bff(), Localization.UiStrings.BfG(), Localization.UiStrings.Bfe()},
        {Localization.UiStrings.aNv(), Localization.UiStrings.Tl(), Localization.UiStrings.BFw(), Localization.UiStrings.sZ(), Localization.UiStrings.Bfg(), Localization.UiStrings.BfH(), Localization.UiStrings.Bfe()},
        {Localization.UiStrings.aNW(), Localization.UiStrings.Rr(), Localization.UiStrings.Bfh(), Localization.UiStrings.qA(), Localization.UiStrings.Bfd(), Localization.UiStrings.BfI(), Localization.UiStrings.Bfi()},
        {Localization.UiStrings.aNw(), Localization.UiStrings.rX(), Localization.UiStrings.BfJ(), Localization.UiStrings.rl(), Localization.UiStrings.BFV(), Localization.UiStrings.Bfj(), Localization.UiStrings.Bfi()},
        {Localization.UiStrings.aNX(), Localization.UiStrings.TL(), Localization.UiStrings.BfK(), Localization.UiStrings.sx(), Localization.UiStrings.Bfk(), Localization.UiStrings.BfL(), Localization.UiStrings.Bfi()},
        {Localization.UiStrings.aNx(), Localization.UiStrings.RT(), Localization.UiStrings.Bfl(), Localization.UiStrings.qa(), Localization.UiStrings.BfM(), Localization.UiStrings.Bfm(), Localization.UiStrings.BfN()},
        {Localization.UiStrings.aNY(), Localization.UiStrings.rx(), Localization.UiStrings.Bfn(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.BfO(), Localization.UiStrings.BfN()},
        {Localization.UiStrings.bB(), Localization.UiStrings.Tk(), Localization.UiStrings.Bfo(), Localization.UiStrings.sv(), Localization.UiStrings.BfP(), Localization.UiStrings.Bfp(), Localization.UiStrings.BfN()},
        {Localization.UiStrings.aNy(), Localization.UiStrings.RU(), Localization.UiStrings.BfQ(), Localization.UiStrings.qa(), Localization.UiStrings.BfM(), Localization.UiStrings.Bfq(), Localization.UiStrings.BfR()},
        {Localization.UiStrings.aNZ(), Localization.UiStrings.ry(), Localization.UiStrings.Bfr(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.BfS(), Localization.UiStrings.BfR()},
        {Localization.UiStrings.aNz(), Localization.UiStrings.TL(), Localization.UiStrings.BfK(), Localization.UiStrings.su(), Localization.UiStrings.BFX(), Localization.UiStrings.Bfs(), Localization.UiStrings.BfR()},
         {Localization.UiStrings.anA(), Localization.UiStrings.RV(), Localization.UiStrings.BFh(), Localization.UiStrings.qB(), Localization.UiStrings.BFI(), Localization.UiStrings.BfT(), Localization.UiStrings.Bft()},
        {Localization.UiStrings.ana(), Localization.UiStrings.rz(), Localization.UiStrings.BFP(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.BfU(), Localization.UiStrings.Bft()},
        {Localization.UiStrings.anB(), Localization.UiStrings.Tl(), Localization.UiStrings.BFw(), Localization.UiStrings.su(), Localization.UiStrings.BFX(), Localization.UiStrings.Bfu(), Localization.UiStrings.Bft()},
        {Localization.UiStrings.anb(), Localization.UiStrings.Rw(), Localization.UiStrings.BFi(), Localization.UiStrings.qB(), Localization.UiStrings.BFI(), Localization.UiStrings.BfV(), Localization.UiStrings.Bfv()},
        {Localization.UiStrings.anC(), Localization.UiStrings.oo(), Localization.UiStrings.BFQ(), Localization.UiStrings.rK(), Localization.UiStrings.BFq(), Localization.UiStrings.BfW(), Localization.UiStrings.Bfv()},
         {Localization.UiStrings.anc(), Localization.UiStrings.TM(), Localization.UiStrings.BFx(), Localization.UiStrings.sT(), Localization.UiStrings.BFY(), Localization.UiStrings.Bfw(), Localization.UiStrings.Bfv()},
          {Localization.UiStrings.anD(), Localization.UiStrings.RY(), Localization.UiStrings.BFJ(), Localization.UiStrings.qb(), Localization.UiStrings.BFj(), Localization.UiStrings.BfX(), Localization.UiStrings.Bfx()},
        {Localization.UiStrings.[and](), Localization.UiStrings.sA(), Localization.UiStrings.BFR(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.Bfs(), Localization.UiStrings.Bfx()},
         {Localization.UiStrings.bb(), Localization.UiStrings.TN(), Localization.UiStrings.BFy(), Localization.UiStrings.sT(), Localization.UiStrings.BFY(), Localization.UiStrings.BfY(), Localization.UiStrings.Bfx()},
           {Localization.UiStrings.anE(), Localization.UiStrings.RZ(), Localization.UiStrings.BFK(), Localization.UiStrings.qC(), Localization.UiStrings.BFk(), Localization.UiStrings.Bfy(), Localization.UiStrings.BfZ()},
         {Localization.UiStrings.ane(), Localization.UiStrings.sb(), Localization.UiStrings.BFS(), Localization.UiStrings.rk(), Localization.UiStrings.BFp(), Localization.UiStrings.Bfz(), Localization.UiStrings.BfZ()},
         {Localization.UiStrings.anF(), Localization.UiStrings.HZ(), Localization.UiStrings.BFZ(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.BGA(), Localization.UiStrings.BfZ()},
         {Localization.UiStrings.anf(), Localization.UiStrings.ni(), Localization.UiStrings.BGa(), Localization.UiStrings.qC(), Localization.UiStrings.BFk(), Localization.UiStrings.BGB(), Localization.UiStrings.BGb()},
         {Localization.UiStrings.anG(), Localization.UiStrings.sc(), Localization.UiStrings.BFs(), Localization.UiStrings.rL(), Localization.UiStrings.BFT(), Localization.UiStrings.BGC(), Localization.UiStrings.BGb()},
         {Localization.UiStrings.ang(), Localization.UiStrings.[To](), Localization.UiStrings.BfA(), Localization.UiStrings.ss(), Localization.UiStrings.BFz(), Localization.UiStrings.BGc(), Localization.UiStrings.BGb()}}

    ''' <summary>
    ''' This list is created empty when the type initializes, so readers must cope with Count = 0
    ''' until something adds to it. The field is not ReadOnly. Assigning a new list replaces it for
    ''' later readers, but anyone still holding the old reference keeps seeing the old contents.
    ''' List(Of T) is not safe for writing from several threads at once, so fill it from one thread.
    ''' </summary>
    Public Shared DemirdirekTipleriCollection As New List(Of DirekTipleri)
End Class

End Namespace
