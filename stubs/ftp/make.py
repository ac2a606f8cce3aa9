#!/usr/bin/python3
# Builds the folder that serve.sh serves (the stand-in of the program's download server) from
# the text sources in files/: every folder directly under files/Prezzari becomes the archive
# Prezzari/<folder>.Zip (its contents at the archive's top level), every other file is copied
# as it is. README files are left out. Usage: make.py [OUTPUT_FOLDER]  (default: served/)
import os
import shutil
import sys
import zipfile

here = os.path.dirname(os.path.abspath(__file__))
sources = os.path.join(here, "files")
output = sys.argv[1] if len(sys.argv) > 1 else os.path.join(here, "served")


def zip_folder(folder, archive):
    with zipfile.ZipFile(archive, "w", zipfile.ZIP_DEFLATED) as z:
        for root, dirs, files in os.walk(folder):
            dirs.sort()
            for name in sorted(files):
                path = os.path.join(root, name)
                entry = zipfile.ZipInfo(os.path.relpath(path, folder), (2024, 1, 15, 0, 0, 0))
                entry.compress_type = zipfile.ZIP_DEFLATED
                entry.external_attr = 0o644 << 16
                with open(path, "rb") as f:
                    z.writestr(entry, f.read())


shutil.rmtree(output, ignore_errors=True)
for root, dirs, files in os.walk(sources):
    rel = os.path.relpath(root, sources)
    os.makedirs(os.path.join(output, rel), exist_ok=True)
    if os.path.basename(root) == "Prezzari":
        for d in sorted(dirs):
            zip_folder(os.path.join(root, d), os.path.join(output, rel, d + ".Zip"))
        dirs[:] = []
    for name in files:
        if not name.startswith("README"):
            shutil.copyfile(os.path.join(root, name), os.path.join(output, rel, name))
print(output)
