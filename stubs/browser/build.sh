#!/bin/sh
# Stand-in for the real Windows browsers, for running the program's browser jobs on Linux; not a
# browser (see Browser.vb). Builds Browser.vb once per browser into OUTDIR, under the exe name
# the user configures and with the version resource that browser's ChkBrowserVer* accepts
# (ProductName, InternalName, ProductMajorPart). All builds run in one parallel msbuild;
# intermediate files stay in obj/<key>/.
# Usage: build.sh OUTDIR
set -e
[ -n "$1" ] || { echo "usage: $0 OUTDIR" >&2; exit 2; }
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$1"
out=$(cd "$1" && pwd)

# key exe AssemblyName Product(_ = space) Version InternalName-keeps-.exe
table='ie iexplore.exe iexplore Internet_Explorer 8.0.0 no
firefox firefox.exe Firefox Firefox 4.0.0 no
chrome chrome.exe chrome Google_Chrome 13.0.0 yes
safari Safari.exe Safari Safari 5.1.0 no
opera opera.exe Opera Opera 10.0.0 no
sleipnir Sleipnir.exe Sleipnir Sleipnir 3.0.0 yes
luna Luna.exe Luna Lunascape 5.0.0 yes
sm seamonkey.exe SeaMonkey SeaMonkey 2.0.0 no
ns9 navigator.exe Navigator Navigator 9.0.0 no
ns7 netscp.exe apprunner Mozilla 7.1.0 no
ns4 netscape.exe NETSCAPE NETSCAPE 4.8.0 no
hide Hidemaru.exe Hidemaru Hidemaru 8.0.0 no
ietest IETester.exe IETester IETester 0.4.0 yes'

cd "$here"
mkdir -p obj
# One build of browser.vbproj per row, i.e. -p:AssemblyName= -p:Product= -p:Version= each.
{ echo '<Project><ItemGroup>'
  echo "$table" | while read key exe asm product version withext; do
    echo "<B Include=\"../browser.vbproj\" AdditionalProperties=\"AssemblyName=$asm;Product=$(echo "$product" | tr _ ' ');Version=$version;IntermediateOutputPath=obj/$key/;OutputPath=obj/$key/bin/\" />"
  done
  echo '</ItemGroup><Target Name="Build"><MSBuild Projects="@(B)" BuildInParallel="true" /></Target></Project>'
} > obj/all.proj
dotnet restore -v:q browser.vbproj
dotnet msbuild -v:q -nologo -m obj/all.proj

echo "$table" | while read key exe asm product version withext; do
  cp "obj/$key/bin/$asm.exe" "$out/$exe"
  if [ "$withext" = no ]; then
    # vbc always names its output *.exe (-p:TargetExt= helps with C# only), and InternalName is
    # that file name: cut ".exe" off the InternalName value (same length, NUL-padded).
    perl -e 'my ($f, $n) = @ARGV; local $/; open my $h, "<:raw", $f or die; my $d = <$h>; close $h;
      my $u = sub { join "", map { "$_\0" } split //, shift };
      my ($k, $v) = ($u->("InternalName"), $u->("$n.exe"));
      $d =~ s/(\Q$k\E(?:\0\0)+)\Q$v\E/$1 . $u->($n) . ("\0" x 8)/e or die "$f: no InternalName $n.exe\n";
      open $h, ">:raw", $f or die; print $h $d; close $h' "$out/$exe" "$asm"
  fi
  echo "$exe"
done
