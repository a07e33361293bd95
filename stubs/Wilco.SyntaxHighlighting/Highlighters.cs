// A stand-in for the Wilco.SyntaxHighlighting library, which no registry serves: the parser and the
// highlighters that the source-code plug-in names, handing on to ColorCode for every language it
// knows or a close one. Parse gives the code HTML-encoded with coloured inline spans and no
// wrapping block element; a language ColorCode lacks comes back HTML-encoded and uncoloured.
using System.Text.RegularExpressions;
using System.Web;
using ColorCode;

namespace Wilco.SyntaxHighlighting
{
    /// <summary>
    /// Each highlighter subclass only fixes the ColorCode language given to HighlighterBase, whose
    /// Parse hands the code and that language to the shared IParser. HtmlParser strips ColorCode's
    /// outer div and pre with a regex. When the output lacks that exact shape, including the
    /// newline after the opening pre and before the closing one, Regex.Replace leaves the whole
    /// string unchanged.
    /// </summary>
    public interface IParser
    {
        /// <summary>The code as HTML; a null language gives it encoded and uncoloured.</summary>
        string Parse(string code, ILanguage language);
    }

    public class HtmlParser : IParser
    {
        private static readonly Regex wrapper = new Regex(@"^<div[^>]*><pre>\r?\n(.*)\r?\n</pre></div>$", RegexOptions.Singleline);

        public string Parse(string code, ILanguage language)
        {
            if (language == null)
            {
                return HttpUtility.HtmlEncode(code);
            }

            return wrapper.Replace(new HtmlFormatter().GetHtmlString(code, language), "$1");
        }
    }

    public abstract class HighlighterBase
    {
        private readonly IParser parser;
        private readonly ILanguage language;

        protected HighlighterBase(IParser parser, ILanguage language)
        {
            this.parser = parser;
            this.language = language;
        }

        public string Parse(string code)
        {
            return parser.Parse(code, language);
        }
    }

    public class ASPXHighlighter : HighlighterBase { public ASPXHighlighter(IParser parser) : base(parser, Languages.Aspx) { } }
    public class CHighlighter : HighlighterBase { public CHighlighter(IParser parser) : base(parser, Languages.Cpp) { } }
    public class CSharpHighlighter : HighlighterBase { public CSharpHighlighter(IParser parser) : base(parser, Languages.CSharp) { } }
    public class CPPHighlighter : HighlighterBase { public CPPHighlighter(IParser parser) : base(parser, Languages.Cpp) { } }
    public class CobolHighlighter : HighlighterBase { public CobolHighlighter(IParser parser) : base(parser, null) { } }
    public class ColdFusionHighlighter : HighlighterBase { public ColdFusionHighlighter(IParser parser) : base(parser, Languages.Html) { } }
    public class CSSHighlighter : HighlighterBase { public CSSHighlighter(IParser parser) : base(parser, Languages.Css) { } }
    public class EiffelHighlighter : HighlighterBase { public EiffelHighlighter(IParser parser) : base(parser, null) { } }
    public class FortranHighlighter : HighlighterBase { public FortranHighlighter(IParser parser) : base(parser, Languages.Fortran) { } }
    public class HaskellHighlighter : HighlighterBase { public HaskellHighlighter(IParser parser) : base(parser, Languages.Haskell) { } }
    public class JavaHighlighter : HighlighterBase { public JavaHighlighter(IParser parser) : base(parser, Languages.Java) { } }
    public class JavaScriptHighlighter : HighlighterBase { public JavaScriptHighlighter(IParser parser) : base(parser, Languages.JavaScript) { } }
    public class JScriptHighlighter : HighlighterBase { public JScriptHighlighter(IParser parser) : base(parser, Languages.JavaScript) { } }
    public class MercuryHighlighter : HighlighterBase { public MercuryHighlighter(IParser parser) : base(parser, null) { } }
    public class MSILHighlighter : HighlighterBase { public MSILHighlighter(IParser parser) : base(parser, null) { } }
    public class PascalHighlighter : HighlighterBase { public PascalHighlighter(IParser parser) : base(parser, null) { } }
    public class PerlHighlighter : HighlighterBase { public PerlHighlighter(IParser parser) : base(parser, null) { } }
    public class PHPHighlighter : HighlighterBase { public PHPHighlighter(IParser parser) : base(parser, Languages.Php) { } }
    public class PythonHighlighter : HighlighterBase { public PythonHighlighter(IParser parser) : base(parser, Languages.Python) { } }
    public class RubyHighlighter : HighlighterBase { public RubyHighlighter(IParser parser) : base(parser, null) { } }
    public class SQLHighlighter : HighlighterBase { public SQLHighlighter(IParser parser) : base(parser, Languages.Sql) { } }
    public class VBHighlighter : HighlighterBase { public VBHighlighter(IParser parser) : base(parser, Languages.VbDotNet) { } }
    public class VBSHighlighter : HighlighterBase { public VBSHighlighter(IParser parser) : base(parser, Languages.VbDotNet) { } }
    public class XMLHighlighter : HighlighterBase { public XMLHighlighter(IParser parser) : base(parser, Languages.Xml) { } }
}
