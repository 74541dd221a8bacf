<html><head><meta charset="utf-8"><title>QRデータ</title></head><body>QRコードのデータができました。「ダウンロード」を押してください</body></html>
