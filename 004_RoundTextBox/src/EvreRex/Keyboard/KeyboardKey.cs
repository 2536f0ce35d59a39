using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace EvreRex.Keyboard
{
    /// <summary>
    /// One key of a keyboard layout (.bkd) file. The file is UTF-8 text with one key a line:
    /// <code>kind x y width height key [label]</code>
    /// kind is "key" (a press) or "toggle" (a check box, down at the first press and up at the
    /// next); x, y, width and height are pixels in the control; key is one character, typed as
    /// it is, or a System.Windows.Forms.Keys name (Back, Enter, Escape, Tab, Space, PageUp,
    /// ShiftKey, ...); label, the rest of the line, is shown on the key (the key when empty).
    /// Empty lines and lines starting with # are skipped.
    /// </summary>
    internal sealed class KeyboardKey
    {
        internal Rectangle Bounds;
        internal string Value;
        internal string Label;
        internal bool Toggle;
        internal bool Down;

        /// <summary>
        /// The key code sent with the key's events.
        /// </summary>
        internal Keys KeyCode
        {
            get
            {
                if (Value.Length > 1)
                {
                    return (Keys)Enum.Parse(typeof(Keys), Value, true);
                }
                char c = char.ToUpperInvariant(Value[0]);
                if ((c >= 'A' && c <= 'Z') || (c >= '0' && c <= '9'))
                {
                    return c >= 'A' ? Keys.A + (c - 'A') : Keys.D0 + (c - '0');
                }
                return c == ' ' ? Keys.Space : Keys.None;
            }
        }

        /// <summary>
        /// The character the key types, '\0' for none.
        /// </summary>
        internal char KeyChar
        {
            get
            {
                if (Value.Length == 1)
                {
                    return Value[0];
                }
                switch (KeyCode)
                {
                    case Keys.Back:
                        return '\b';
                    case Keys.Enter:
                        return '\r';
                    case Keys.Escape:
                        return (char)27;
                    case Keys.Tab:
                        return '\t';
                    case Keys.Space:
                        return ' ';
                    default:
                        return '\0';
                }
            }
        }

        /// <summary>
        /// Reads the keys of a layout file.
        /// </summary>
        internal static List<KeyboardKey> Load(string path)
        {
            List<KeyboardKey> keys = new List<KeyboardKey>();
            int number = 0;
            foreach (string line in File.ReadAllLines(path, Encoding.UTF8))
            {
                number++;
                string text = line.Trim();
                if (text.Length == 0 || text[0] == '#')
                {
                    continue;
                }
                string[] parts = text.Split(new char[] { ' ', '\t' }, 7, StringSplitOptions.RemoveEmptyEntries);
                if (parts.Length < 6 || (parts[0] != "key" && parts[0] != "toggle"))
                {
                    throw new FormatException(path + ", line " + number + ": expected 'key|toggle x y width height key [label]'");
                }
                KeyboardKey key = new KeyboardKey();
                key.Toggle = parts[0] == "toggle";
                key.Bounds = new Rectangle(int.Parse(parts[1], CultureInfo.InvariantCulture), int.Parse(parts[2], CultureInfo.InvariantCulture),
                    int.Parse(parts[3], CultureInfo.InvariantCulture), int.Parse(parts[4], CultureInfo.InvariantCulture));
                key.Value = parts[5];
                key.Label = parts.Length > 6 ? parts[6].Trim() : parts[5];
                // A bad key name is reported here rather than at the first press.
                Keys check = key.KeyCode;
                keys.Add(key);
            }
            return keys;
        }
    }
}
