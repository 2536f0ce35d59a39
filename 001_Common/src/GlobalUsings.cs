// The COM stream the imaging interfaces pass around is the framework's IStream.
global using IStream = System.Runtime.InteropServices.ComTypes.IStream;
// GDI+ enumerations the wrappers name, as the framework defines them with the same values.
global using GpLineCap = EvreRex.Common.Drawing.LineCap;
global using Matrix2 = System.Drawing.Drawing2D.WrapMode;
global using HatchStyleKind = System.Drawing.Drawing2D.HatchStyle;
global using RegionCombineMode = System.Drawing.Drawing2D.CombineMode;
