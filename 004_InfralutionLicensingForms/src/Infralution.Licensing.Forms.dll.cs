/*
 * Declares shared public types for licensing: authentication outcomes, evaluation dialog choices,
 * text encodings, and a handler signature for failed background reauthentication.
 */
using System;
using System.Security;
using System.Security.Cryptography;
using System.Resources;
using System.Drawing.Text;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Infralution.Licensing.Forms {
	public enum AuthenticationResult
	{
		/// <summary>
		/// As the first member, Succeeded has value zero, so it is the default of an unassigned
		/// AuthenticationResult field.
		/// </summary>
		Succeeded,
		InvalidKey,
		AuthenticationRevoked,
		ClonedComputerDetected,
		MaxAuthenticationsExceeded,
		LicenseExpired,
	}

	[System.Serializable]
	public delegate void BackgroundReauthenticationFailedHandler(System.Object sender, BackgroundReauthenticationFailedEventArgs e);

	public enum EvaluationDialogResult
	{
		/// <summary>
		/// Exit is zero, so it is the default for an unassigned EvaluationDialogResult.
		/// </summary>
		Exit,
		Continue,
		InstallLicense,
	}

	public enum TextEncoding
	{
		Hex,
		Base32,
	}
}
