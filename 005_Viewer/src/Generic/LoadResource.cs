/*
 * Turns a path to a WPF resource into an absolute pack URI and loads an SVG image from it at a
 * given size through the DevExpress SvgImageSourceExtension.
 */
using System;
using System.IO.Packaging;
using System.Reflection;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Media;

using DevExpress.Xpf.Core;


namespace Viewer.Generic;

internal static class LoadResource
{
	internal static ImageSource LoadSvg(string imagePath, Size size)
	{
		// https://docs.devexpress.com/WPF/clsDevExpressXpfCoreSvgImageSourceExtensiontopic?v=23.1
		SvgImageSourceExtension extension = new()
		{
			Uri = GetResourceUri(imagePath),
			Size = size
		};

		return (ImageSource)extension.ProvideValue(null);
	}


	internal static Uri GetResourceUri(string resourcePath)
	{
		Assembly assemblyAssemblyInfo = Assembly.GetCallingAssembly();

		if (resourcePath[0] == '/')
		{
			resourcePath = resourcePath[1..resourcePath.Length];
		}

		string path = "pack://application:,,,/" + assemblyAssemblyInfo.GetName().Name + ";component/" + resourcePath;

		return new Uri(path, UriKind.Absolute);
	}
}
