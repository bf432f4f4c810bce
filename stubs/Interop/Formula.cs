// Stand-in for Visio's ShapeSheet formula engine: evaluates a cell's formula when its result is read.
// Supported, as far as the project writes and reads back: numbers with units (mm, cm, in, pt, deg, rad, %),
// quoted strings ("" inside for a quote), TRUE/FALSE, references to the same shape's cells (Width, User.X,
// Controls.Row_1.Y) and to other shapes' cells on the same page or master (Name!User.X, Sheet.12!Height,
// 'a name'!PinX), + - * / & ^, comparisons = <> < > <= >=, and the functions IF, INT, SUM, RGB, DATEVALUE,
// DATETIME and GUARD. Lengths are kept in inches and angles in radians (Visio's internal units). Anything else
// fails when the result is read (COMException), not when the formula is written.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Microsoft.Office.Interop.Visio
{
    /// <summary>
    /// Parses a formula by recursive descent each time its cell is read. Comparisons sit above + -
    /// &amp;, which sit above * and /, then unary signs and ^, then literals, function calls and
    /// cell references. A reference evaluates the referenced cell's formula in turn, and IF's skip
    /// counter keeps references in the branch not taken from being looked up.
    /// </summary>
    internal enum VKind { Num, Str, Bool, Date }

    internal struct Val
    {
        public double N; public string S; public VKind K;
        public static Val Num(double n, VKind k = VKind.Num) => new Val { N = n, K = k };
        public static Val Str(string s) => new Val { S = s, K = VKind.Str, N = ToNum(s) };
        static double ToNum(string s) =>
            double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, out double d) ? d :
            bool.TryParse(s, out bool b) ? (b ? 1 : 0) : 0;
        public string Text => K == VKind.Str ? S : N.ToString(CultureInfo.CurrentCulture);
    }

    internal sealed class Evaluator
    {
        [ThreadStatic] static int depth;
        static readonly string[] Comparisons = { "<=", ">=", "<>", "=", "<", ">" };
        static readonly (string, double)[] UnitFactors = { ("mm", 1 / 25.4), ("cm", 1 / 2.54), ("in.", 1.0), ("in", 1.0), ("pt", 1 / 72.0), ("deg", Math.PI / 180), ("rad", 1.0), ("%", 0.01) };
        readonly string f; readonly Shape self; int p; int skip;
        Evaluator(string formula, Shape shape) { f = formula; self = shape; }

        internal static Val Eval(Cell c)
        {
            if (string.IsNullOrWhiteSpace(c.f)) return Val.Num(0);
            // Nesting of more than 100 formula evaluations on one thread is reported as circular
            // even when the chain has no loop, whereas Visio reports only real cycles.
            if (depth > 100) throw Shape.Err("Circular reference in " + c.f);
            depth++;
            try
            {
                var e = new Evaluator(c.f.TrimStart('='), c.row.sec.shape);
                var v = e.Compare();
                e.Ws();
                if (e.p < e.f.Length) throw e.Bad();
                return v;
            }
            finally { depth--; }
        }

        Exception Bad() => Shape.Err("#NAME? in formula: " + f);
        void Ws() { while (p < f.Length && char.IsWhiteSpace(f[p])) p++; }
        bool Eat(string s) { Ws(); if (string.CompareOrdinal(f, p, s, 0, s.Length) != 0) return false; p += s.Length; return true; }

        Val Compare()
        {
            var a = Add();
            foreach (var op in Comparisons)
            {
                if (!Eat(op)) continue;
                var b = Add();
                int c = a.K == VKind.Str && b.K == VKind.Str ? string.Compare(a.S, b.S, StringComparison.OrdinalIgnoreCase) : a.N.CompareTo(b.N);
                bool r = op == "=" ? c == 0 : op == "<>" ? c != 0 : op == "<" ? c < 0 : op == ">" ? c > 0 : op == "<=" ? c <= 0 : c >= 0;
                return Val.Num(r ? 1 : 0, VKind.Bool);
            }
            return a;
        }

        Val Add()
        {
            var a = Mul();
            while (true)
            {
                if (Eat("+")) { var b = Mul(); a = Val.Num(a.N + b.N, a.K == VKind.Date || b.K == VKind.Date ? VKind.Date : VKind.Num); }
                else if (Eat("-")) { var b = Mul(); a = Val.Num(a.N - b.N, a.K == VKind.Date && b.K != VKind.Date ? VKind.Date : VKind.Num); }
                else if (Eat("&")) a = Val.Str(a.Text + Mul().Text);
                else return a;
            }
        }

        Val Mul()
        {
            var a = Unary();
            while (true)
            {
                if (Eat("*")) a = Val.Num(a.N * Unary().N);
                else if (Eat("/")) a = Val.Num(a.N / Unary().N);
                else return a;
            }
        }

        Val Unary()
        {
            if (Eat("-")) return Val.Num(-Unary().N);
            if (Eat("+")) return Unary();
            var a = Primary();
            return Eat("^") ? Val.Num(Math.Pow(a.N, Unary().N)) : a;
        }

        static bool IdChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '.' || c > 127 && !char.IsWhiteSpace(c) && !"（）".Contains(c);

        Val Primary()
        {
            Ws();
            if (p >= f.Length) throw Bad();
            char c = f[p];
            if (c == '(') { p++; var v = Compare(); if (!Eat(")")) throw Bad(); return v; }
            if (c == '"')
            {
                var sb = new System.Text.StringBuilder();
                for (p++; ; p++)
                {
                    if (p >= f.Length) throw Bad();
                    if (f[p] == '"') { if (p + 1 < f.Length && f[p + 1] == '"') { sb.Append('"'); p++; } else { p++; break; } }
                    else sb.Append(f[p]);
                }
                return Val.Str(sb.ToString());
            }
            if (char.IsDigit(c) || c == '.')
            {
                int s = p;
                while (p < f.Length && (char.IsDigit(f[p]) || f[p] == '.')) p++;
                if (p < f.Length && (f[p] == 'E' || f[p] == 'e') && p + 1 < f.Length && (char.IsDigit(f[p + 1]) || f[p + 1] == '-' || f[p + 1] == '+'))
                    for (p += 2; p < f.Length && char.IsDigit(f[p]); p++) { }
                double n = double.Parse(f.Substring(s, p - s), NumberStyles.Float, CultureInfo.InvariantCulture);
                return Val.Num(UnitSuffix(n));
            }
            string shapeName = null;
            if (c == '\'')
            {
                int e = f.IndexOf('\'', p + 1);
                if (e < 0 || e + 1 >= f.Length || f[e + 1] != '!') throw Bad();
                shapeName = f.Substring(p + 1, e - p - 1); p = e + 2;
            }
            string Ident()
            {
                int st = p;
                while (p < f.Length && (IdChar(f[p]) || f[p] == '[' || f[p] == ']')) p++;
                return f.Substring(st, p - st);
            }
            string id = Ident();
            if (id == "") throw Bad();
            if (shapeName == null && p < f.Length && f[p] == '!')
            {
                shapeName = id; p++;
                id = Ident();
            }
            if (shapeName == null && Eat("(")) return Call(id.ToUpperInvariant());
            if (shapeName == null && id.Equals("TRUE", StringComparison.OrdinalIgnoreCase)) return Val.Num(1, VKind.Bool);
            if (shapeName == null && id.Equals("FALSE", StringComparison.OrdinalIgnoreCase)) return Val.Num(0, VKind.Bool);
            if (skip > 0) return Val.Num(0);
            var shape = shapeName == null ? self : Find(shapeName) ?? throw Shape.Err("#REF! " + shapeName + " in " + f);
            var cell = shape.FindCell(id, false) ?? throw Shape.Err("#REF! " + id + " in " + f);
            return Eval(cell);
        }

        double UnitSuffix(double n)
        {
            int s = p; Ws();
            foreach (var (u, k) in UnitFactors)
                if (string.CompareOrdinal(f, p, u, 0, u.Length) == 0 && (p + u.Length >= f.Length || !char.IsLetter(f[p + u.Length])))
                { p += u.Length; return n * k; }
            p = s;
            return n;
        }

        /// <summary>A shape on the same page or master, by NameID (Sheet.N) or name.</summary>
        Shape Find(string name)
        {
            var all = self.Top.host?.AllShapes() ?? self.Top.Deep();
            if (name.StartsWith("Sheet.", StringComparison.OrdinalIgnoreCase) && int.TryParse(name.Substring(6), out int id))
                return all.FirstOrDefault(s => s.ID == id) ?? (self.ID == id ? self : null);
            return all.FirstOrDefault(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        Val Call(string fn)
        {
            var args = new List<Val>();
            if (fn == "IF")
            {
                var cond = Compare(); if (!Eat(",")) throw Bad();
                if (cond.N == 0) skip++;
                var a = Compare(); if (cond.N == 0) skip--;
                if (!Eat(",")) throw Bad();
                if (cond.N != 0) skip++;
                var b = Compare(); if (cond.N != 0) skip--;
                if (!Eat(")")) throw Bad();
                return cond.N != 0 ? a : b;
            }
            if (!Eat(")"))
            {
                do args.Add(Compare()); while (Eat(","));
                if (!Eat(")")) throw Bad();
            }
            switch (fn)
            {
                case "INT": return Val.Num(Math.Floor(args[0].N));
                case "SUM": return Val.Num(args.Sum(a => a.N));
                case "RGB": return Val.Num(args[0].N + 256 * args[1].N + 65536 * args[2].N);
                case "GUARD": return args[0];
                case "DATEVALUE":
                    return args[0].K == VKind.Str ? Val.Num(DateTime.Parse(args[0].S, CultureInfo.CurrentCulture).Date.ToOADate(), VKind.Date) : Val.Num(Math.Floor(args[0].N), VKind.Date);
                case "DATETIME":
                    return args[0].K == VKind.Str ? Val.Num(DateTime.Parse(args[0].S, CultureInfo.CurrentCulture).ToOADate(), VKind.Date) : Val.Num(args[0].N, VKind.Date);
                default: throw Bad();
            }
        }
    }
}
