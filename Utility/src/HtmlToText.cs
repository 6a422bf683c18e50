/*
 * Extracts readable text from HTML by parsing it with HtmlAgilityPack and walking the node tree
 * depth-first. ConvertTo and ConvertContentTo call each other and write to one shared TextWriter.
 */
using System;
using System.IO;
using HtmlAgilityPack;

namespace Utility {
    public class HtmlToText {
        public string ConvertHtml(string html) {
            HtmlDocument doc = new HtmlDocument();
            doc.LoadHtml(html);
            StringWriter sw = new StringWriter();
            ConvertTo(doc.DocumentNode, sw);
            sw.Flush();
            return sw.ToString();
        }

        /// <summary>
        /// Comments write nothing; text is written entity-decoded unless it sits in script or
        /// style, is a stray closing tag, or is only whitespace; elements just recurse.
        /// </summary>
        public void ConvertTo(HtmlNode node, TextWriter outText) {
            switch (node.NodeType) {
                case HtmlNodeType.Comment:
                    // don't output comments
                    break;

                case HtmlNodeType.Document:
                    ConvertContentTo(node, outText);
                    break;

                case HtmlNodeType.Text:
                    // script and style must not be output
                    string parentName = node.ParentNode.Name;

                    if ((parentName == "script") || (parentName == "style"))
                        break;

                    // get text
                    string html = ((HtmlTextNode)node).Text;

                    // is it in fact a special closing node output as text?
                    if (HtmlNode.IsOverlappedClosingElement(html)) break;

                    // check the text is meaningful and not a bunch of whitespaces
                    if (html.Trim().Length > 0) {
                        // DeEntitize turns entities such as &amp; back into characters; the text
                        // is otherwise written as is, with no trimming.
                        outText.Write(HtmlEntity.DeEntitize(html));
                    }

                    break;

                case HtmlNodeType.Element:
                    switch (node.Name) {
                        // Only p adds output of its own, a CRLF before its content, so br, div and
                        // list items produce no line breaks.
                        case "p":
                            // treat paragraphs as crlf
                            outText.Write("\r\n");
                            break;
                    }

                    if (node.HasChildNodes) {
                        ConvertContentTo(node, outText);
                    }
                    break;
            }
        }

        private void ConvertContentTo(HtmlNode node, TextWriter outText) {
            foreach (HtmlNode subnode in node.ChildNodes) {
                ConvertTo(subnode, outText);
            }
        }
    }
}
