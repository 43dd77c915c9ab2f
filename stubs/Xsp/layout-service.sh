#!/usr/bin/env bash
# Lays out the StockNSale web service (007) in <outdir> for xsp4:
#   <outdir>/StockNSale.asmx, web.config   (007_StocNSaleWebServices/src)
#   <outdir>/bin/                          007's build output (its DLL, 024, 025, 023, 008, NZlib, SharpZipLib ...)
# web.config's connection strings name the SQL Server stand-in at 127.0.0.1,1433 as user sa;
# DSHOP_DATASOURCE (e.g. 127.0.0.1,14340) and DSHOP_SA_PASSWORD put another address or password in.
# Build 007 first: dotnet build 007_StocNSaleWebServices/src/StocNSaleWebServices.vbproj
# Usage: stubs/Xsp/layout-service.sh <outdir>
set -euo pipefail
[ $# -eq 1 ] || { echo "usage: $0 <outdir>" >&2; exit 2; }
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
SRC=$ROOT/007_StocNSaleWebServices/src
OUT=$(mkdir -p "$1" && cd "$1" && pwd)
[ -f "$SRC/bin/Debug/StocNSaleWebServices.dll" ] || { echo "$SRC is not built" >&2; exit 1; }

mkdir -p "$OUT/bin"
cp -p "$SRC"/bin/Debug/*.dll "$OUT/bin/"
cp -p "$SRC"/bin/Debug/*.exe "$OUT/bin/" 2>/dev/null || true
cp -p "$SRC"/bin/Debug/*.pdb "$OUT/bin/" 2>/dev/null || true
cp "$SRC/StockNSale.asmx" "$OUT/"
sed -e "s|Data Source=127\.0\.0\.1,1433;|Data Source=${DSHOP_DATASOURCE:-127.0.0.1,1433};|g" \
    -e "s|Password=YOUR_PASSWORD\"|Password=${DSHOP_SA_PASSWORD:-YOUR_PASSWORD}\"|g" \
  "$SRC/web.config" >"$OUT/web.config"
echo "service laid out in $OUT"
