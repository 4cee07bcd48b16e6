' Working replacement of the WinForms Ribbon control (System.Windows.Forms.Ribbon), not served by any registry.
