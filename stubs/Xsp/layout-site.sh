#!/usr/bin/env bash
# Lays out the one PharmaNet web site (013 with 006, 011, 012, 014-022) in <outdir> for xsp4:
#   <outdir>/                 web.config (013), Global.asax (021's Global_asax), Start.aspx
#   <outdir>/aspxpages/       013's portal pages with 006, 011, 014, 015-020, 022, SessionExpire
#   <outdir>/DistributorPages/ 013's distributor pages with 021 (Distributorpages: the same folder)
#   <outdir>/adminpages/      012
#   <outdir>/htmlpages/, IndexPages/, xmlfiles/   static files (013_FennorenWebPharmaNet/site/)
#   <outdir>/bin/             every part's DLL and its dependencies
# A page that a page of another folder opens by a bare name is laid out in that folder too.
# Build the parts first (dotnet build of each web .vbproj, or of the solution).
# Usage: stubs/Xsp/layout-site.sh <outdir>
set -euo pipefail
[ $# -eq 1 ] || { echo "usage: $0 <outdir>" >&2; exit 2; }
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
OUT=$(mkdir -p "$1" && cd "$1" && pwd)
part() { echo "$ROOT"/$1_*/src; }
P013=$(part 013)
P021=$(part 021)

mkdir -p "$OUT"/{bin,aspxpages,DistributorPages,adminpages,App_Data/PNetData}

for p in 006 011 012 013 014 015 016 017 018 019 020 021 022; do
  src=$(part $p)
  if ! ls "$src"/bin/Debug/*.dll >/dev/null 2>&1; then echo "$src is not built" >&2; exit 1; fi
  cp -p "$src"/bin/Debug/*.dll "$OUT/bin/"
  cp -p "$src"/bin/Debug/*.pdb "$OUT/bin/" 2>/dev/null || true
done

# The site root
sed -e "s|127.0.0.1,1433|127.0.0.1,${SQL_PORT:-1433}|g" -e "s|<network host=\"127.0.0.1\" port=\"2525\"|<network host=\"127.0.0.1\" port=\"${SMTP_PORT:-2525}\"|" -e "s|<add key=\"DataPath\" value=\"[^\"]*\" />|<add key=\"DataPath\" value=\"$OUT/App_Data/PNetData\" />|" \
  "$P013/web.config" >"$OUT/web.config"
cp "$P021/Global.asax" "$OUT/Global.asax"
cp "$P013/Start.aspx" "$OUT/Start.aspx"

# 013: distributor pages (stock-and-sales login, its frames and statements); the rest are portal pages
DIST013="Login Index_StocknSales SelectNewIndex DefaultIndex IndexLeftNew IndexLeftNewN Index_Ixtavia
  Index_Pelmevel Index_ZalveRa Index_Zenvelio ExecutiveLogDetails ResetPassword RepresentativeLogin
  StockAndSalesStatement StockAndSalesStatementProductwise ShowStockAndSalesStatementReport
  ShowStockAndSalesStatementReportProductwise Test"
BOTH013="WelcomeUser IndexTop"
for f in "$P013"/*.aspx; do
  n=$(basename "$f" .aspx)
  [ "$n" = Start ] && continue
  case " $(echo $DIST013) " in
    *" $n "*) cp "$f" "$OUT/DistributorPages/" ;;
    *) cp "$f" "$OUT/aspxpages/" ;;
  esac
  case " $BOTH013 " in *" $n "*) cp "$f" "$OUT/DistributorPages/" ;; esac
done
# The names the pages link the stock-and-sales login and its index by
cp "$P013/Login.aspx" "$OUT/DistributorPages/Login4StockNSales.aspx"
cp "$P013/Index_StocknSales.aspx" "$OUT/DistributorPages/Index_StockNSales.aspx"

for p in 006 011 014 015 016 017 018 019 020 022; do cp "$(part $p)"/*.aspx "$OUT/aspxpages/"; done
cp "$P021"/*.aspx "$OUT/DistributorPages/"
# IndexNew and IndexLeft (aspxpages) open the executive report by its bare name
cp "$P021/ExecutiveReport.aspx" "$OUT/aspxpages/"
cp "$(part 012)"/*.aspx "$OUT/adminpages/"
ln -sfn DistributorPages "$OUT/Distributorpages"

# Static pages, the news file and the missing pages written for the site
cp -r "$ROOT/013_FennorenWebPharmaNet/site/." "$OUT/"
# IndexPages/<first part of the host name>/ for each host key of web.config
for h in 127 localhost; do
  mkdir -p "$OUT/IndexPages/$h"
  cp -r "$OUT/IndexPages/Default/." "$OUT/IndexPages/$h/"
done
echo "site laid out in $OUT"
