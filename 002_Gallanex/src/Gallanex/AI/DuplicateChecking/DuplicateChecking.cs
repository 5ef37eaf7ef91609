/*
 * Declares two enums: a [Flags] match mode whose non-zero values are separate bits, so several
 * modes can be combined in one value, and a list of field kinds that starts with Auto.
 */
using System;
using System.Net.Mail;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;
using System.IO.Compression;
using System.Data.SqlClient;
using Act.Framework;
using Act.Shared.Collections;

namespace Gallanex.AI.DuplicateChecking
{
  [Flags]
  public enum DuplicateMatchMode
  {
    None = 0,
    String = 1,
    Soundex = 2,
    Nickname = 4
  }
  public enum DuplicateFieldKind
  {
    Auto,
    General,
    Name,
    Email,
    Phone,
    Zip
  }
}
