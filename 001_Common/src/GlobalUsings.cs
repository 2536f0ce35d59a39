// The COM stream the imaging interfaces pass around is the framework's IStream.
global using IStream = System.Runtime.InteropServices.ComTypes.IStream;
