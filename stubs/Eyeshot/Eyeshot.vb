' Stand-in of devDept Eyeshot: real geometry and files, a plain renderer control.
